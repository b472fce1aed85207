Imports MySql.Data.MySqlClient

''' <summary>
''' The merge window that the state and item merges (frmStateMerging, mrgItem) share, worked the way
''' frmCityMerging works for cities: the master's names are listed, Space marks the rows to merge
''' with "*", Ctrl+Space marks the one row to keep with "F", and Merge moves every reference to the
''' marked rows onto the kept one and then removes the marked rows from the master. The reference
''' updates and the delete run in one transaction, so a failed step leaves the data as it was.
''' </summary>
Public MustInherit Class MasterMergeForm
    Inherits System.Windows.Forms.Form

    Protected Services As RaldaDor.Services.Fetch
    Protected oconn As MySqlConnection
    Protected _CompId As Integer
    Protected WithEvents dgvMerging As DataGridView
    Protected WithEvents btnMerge As Button
    Protected WithEvents BtnCancel As Button

    ''' <summary>The master table, its key column and its name column.</summary>
    Protected MustOverride ReadOnly Property MasterTable As String
    Protected MustOverride ReadOnly Property KeyColumn As String
    Protected MustOverride ReadOnly Property NameColumn As String
    ''' <summary>Every table and column that holds the master's key.</summary>
    Protected MustOverride ReadOnly Property References As String(,)

    Protected Sub New(ByVal DatabaseName As String, ByVal title As String)
        Me.Text = title
        Me.KeyPreview = True
        Me.Size = New Size(620, 520)
        dgvMerging = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                            .ReadOnly = True, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        btnMerge = New Button With {.Text = "&Merge", .Dock = DockStyle.Right, .Width = 100}
        BtnCancel = New Button With {.Text = "&Cancel", .Dock = DockStyle.Right, .Width = 100}
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 34}
        pnl.Controls.Add(btnMerge)
        pnl.Controls.Add(BtnCancel)
        Dim lbl As New Label With {.Dock = DockStyle.Top, .Height = 20,
                                   .Text = "Space: mark to merge (*)   Ctrl+Space: mark the one to keep (F)"}
        Controls.Add(dgvMerging)
        Controls.Add(lbl)
        Controls.Add(pnl)
        dgvMerging.Columns.Add("S", " ")
        dgvMerging.Columns.Add("MasterName", title)
        dgvMerging.Columns.Add("TrnasId", "TrnasId")
        dgvMerging.Columns(0).Width = 50
        dgvMerging.Columns(1).Width = 500
        dgvMerging.Columns(2).Visible = False
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        oconn = New MySqlConnection(Services.GetConnectionString)
        oconn.Open()
    End Sub

    ''' <summary>Lists the master and opens as a child of the main window.</summary>
    Protected Sub ShowList(ByVal Parant As Form, ByVal CompId As Integer)
        _CompId = CompId
        If Parant IsNot Nothing AndAlso Parant.IsMdiContainer Then Me.MdiParent = Parant
        LoadList()
        MyBase.Show()
    End Sub

    Protected Sub LoadList()
        dgvMerging.Rows.Clear()
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("select " & KeyColumn & " as id," & NameColumn & " as nm from " & MasterTable & " order by " & NameColumn, oconn)
            da.Fill(dt)
        End Using
        For Each dr As DataRow In dt.Rows
            dgvMerging.Rows.Add("", dr("nm").ToString, dr("id"))
        Next
    End Sub

    Private Sub dgvMerging_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvMerging.KeyDown
        If dgvMerging.CurrentRow Is Nothing OrElse e.KeyCode <> Keys.Space Then Exit Sub
        Dim cur As Integer = dgvMerging.CurrentRow.Index
        If e.Control Then
            ' One row only is kept: an earlier "F" is cleared.
            For Each r As DataGridViewRow In dgvMerging.Rows
                If CStr(r.Cells(0).Value) = "F" Then r.Cells(0).Value = ""
            Next
            dgvMerging.Item(0, cur).Value = "F"
        Else
            dgvMerging.Item(0, cur).Value = If(CStr(dgvMerging.Item(0, cur).Value) = "*", "", "*")
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Moves every reference to the "*" rows onto the "F" row and deletes the "*" rows. Returns an
    ''' empty string when done, else why nothing was merged.
    ''' </summary>
    Protected Function MergeMarked() As String
        Dim ids As New List(Of Integer)
        Dim keep As Integer = 0
        For Each r As DataGridViewRow In dgvMerging.Rows
            Select Case CStr(r.Cells(0).Value)
                Case "*" : ids.Add(CInt(r.Cells(2).Value))
                Case "F" : keep = CInt(r.Cells(2).Value)
            End Select
        Next
        If keep = 0 Then Return "Select the final " & Me.Text.ToLower & " [Ctrl+Space]."
        ids.Remove(keep)
        If ids.Count = 0 Then Return "Mark the " & Me.Text.ToLower & " to merge [Space]."
        Dim inList As String = String.Join(",", ids.Select(Function(i, n) "@p" & n))
        Using tr As MySqlTransaction = oconn.BeginTransaction
            Try
                For i As Integer = 0 To References.GetLength(0) - 1
                    RunMerge("update " & References(i, 0) & " set " & References(i, 1) & "=@keep where " & References(i, 1) & " in (" & inList & ")", keep, ids, tr)
                Next
                RunMerge("delete from " & MasterTable & " where " & KeyColumn & " in (" & inList & ")", keep, ids, tr)
                tr.Commit()
            Catch ex As Exception
                tr.Rollback()
                Return ex.Message
            End Try
        End Using
        Return ""
    End Function

    Private Sub RunMerge(ByVal sql As String, ByVal keep As Integer, ByVal ids As List(Of Integer), ByVal tr As MySqlTransaction)
        ' The keys go as text: some reference columns hold them as text (accountmaster.acstate),
        ' and a text column left blank compares with text, never as a number.
        Using cmd As New MySqlCommand(sql, oconn, tr)
            cmd.Parameters.AddWithValue("@keep", keep.ToString)
            For n As Integer = 0 To ids.Count - 1
                cmd.Parameters.AddWithValue("@p" & n, ids(n).ToString)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub btnMerge_Click(sender As Object, e As EventArgs) Handles btnMerge.Click
        Dim msg As String = MergeMarked()
        If msg.Length = 0 Then
            MessageBox.Show("Data are Merged successfully....", My.Application.Info.Title, MessageBoxButtons.OK)
            Me.Close()
        Else
            MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub MasterMergeForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If oconn.State <> ConnectionState.Closed Then oconn.Close()
    End Sub
End Class
