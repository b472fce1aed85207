Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Frame of the small masters that the main window opens and that have no designer of their own
''' (haste, salesman, account groups, group scheduler, account browse, opening reconciliation, rate
''' symbols, verifier): one grid on the rows the derived form loads, the changed rows saved one by one
''' on Save (Ctrl+S), the current row removed on Delete (Ctrl+Del), F9 closes. The window opens as an
''' MDI child when its parent is the main window. A row a derived form refuses keeps its changes and
''' the reason is shown in the message line under the grid.
''' </summary>
Public MustInherit Class MasterGridBase
    Inherits Form

    Protected _Services As RaldaDor.Services.Fetch
    Protected _CONN As MySqlConnection
    Protected DTBL As New DataTable
    Protected WithEvents GRID As New DataGridView
    Protected ReadOnly PNL_TOP As New FlowLayoutPanel
    Protected ReadOnly PNL_BOTTOM As New FlowLayoutPanel
    Protected WithEvents BTN_SAVE As New Button With {.Text = "&Save"}
    Protected WithEvents BTN_DELETE As New Button With {.Text = "&Delete"}
    Protected WithEvents BTN_CLOSE As New Button With {.Text = "Close"}
    Protected ReadOnly LBL_MSG As New Label With {.AutoSize = True, .ForeColor = Color.Maroon}
    ''' <summary>Caption of the form's message boxes.</summary>
    Protected MsgTitle As String = My.Application.Info.Title

    Protected Sub New()
        KeyPreview = True
        Size = New Size(700, 480)
        StartPosition = FormStartPosition.CenterParent
        With GRID
            .Dock = DockStyle.Fill
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToDeleteRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With
        PNL_TOP.Dock = DockStyle.Top
        PNL_TOP.AutoSize = True
        PNL_BOTTOM.Dock = DockStyle.Bottom
        PNL_BOTTOM.AutoSize = True
        PNL_BOTTOM.Controls.AddRange(New Control() {BTN_SAVE, BTN_DELETE, BTN_CLOSE, LBL_MSG})
        Controls.Add(GRID)
        Controls.Add(PNL_TOP)
        Controls.Add(PNL_BOTTOM)
    End Sub

    ''' <summary>
    ''' Opens the form's own connection; Nothing gives the common database (defaultsas).
    ''' </summary>
    Protected Function Connect(ByVal databasename As String) As Boolean
        _Services = If(databasename Is Nothing, New RaldaDor.Services.Fetch(), New RaldaDor.Services.Fetch(databasename))
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    Protected Sub ShowChild(ByVal parant As Form, ByVal caption As String)
        Text = caption
        If parant IsNot Nothing AndAlso parant.IsMdiContainer Then MdiParent = parant
        LoadData()
        Show()
    End Sub

    ''' <summary>The rows the grid shows.</summary>
    Protected MustOverride Function LoadTable() As DataTable
    ''' <summary>Writes one added or changed row; False keeps it pending (LBL_MSG tells why).</summary>
    Protected MustOverride Function SaveRow(ByVal row As DataRow) As Boolean
    ''' <summary>Removes one stored row; False when it may not go.</summary>
    Protected Overridable Function DeleteRow(ByVal row As DataRow) As Boolean
        Return False
    End Function
    ''' <summary>Captions, hidden and read-only columns.</summary>
    Protected Overridable Sub SetColumns()
    End Sub

    Protected Sub LoadData()
        Try
            Cursor = Cursors.WaitCursor
            DTBL = LoadTable()
            GRID.DataSource = DTBL
            SetColumns()
            LBL_MSG.Text = ""
        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves every added or changed row in grid order (a new row left blank is dropped); True when
    ''' all of them were written.
    ''' </summary>
    Protected Overridable Function SaveAll() As Boolean
        SaveAll = True
        GRID.EndEdit()
        If BindingContext IsNot Nothing Then BindingContext(DTBL).EndCurrentEdit()
        LBL_MSG.Text = ""
        Try
            For Each r As DataRow In DTBL.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                If r.RowState = DataRowState.Added AndAlso r.ItemArray.All(Function(v) ("" & v.ToString).Trim.Length = 0) Then
                    ' the grid's blank new-entry row, committed by EndCurrentEdit: nothing to save
                    r.Delete()
                ElseIf SaveRow(r) Then
                    r.AcceptChanges()
                Else
                    SaveAll = False
                End If
            Next
        Catch ex As Exception
            SaveAll = False
            XtraMessageBox.Show("[Save]" & vbCrLf & ex.Message, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If SaveAll Then LBL_MSG.Text = "Saved."
    End Function

    Protected Function CurrentRow() As DataRow
        If GRID.CurrentRow Is Nothing OrElse GRID.CurrentRow.IsNewRow Then Return Nothing
        Dim v As DataRowView = TryCast(GRID.CurrentRow.DataBoundItem, DataRowView)
        Return If(v Is Nothing, Nothing, v.Row)
    End Function

    Protected Function Refuse(ByVal reason As String) As Boolean
        LBL_MSG.Text = reason
        Return False
    End Function

    ''' <summary>Runs a statement with @p0, @p1... bound to the values; gives the rows it touched.</summary>
    Protected Function Exec(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using cmd As MySqlCommand = Command(sql, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Protected Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cmd As MySqlCommand = Command(sql, values)
            Dim o As Object = cmd.ExecuteScalar()
            Return If(IsDBNull(o), Nothing, o)
        End Using
    End Function

    Protected Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As MySqlCommand = Command(sql, values), da As New MySqlDataAdapter(cmd)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Private Function Command(ByVal sql As String, ByVal values() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, _CONN)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        SaveAll()
    End Sub

    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        Dim r As DataRow = CurrentRow()
        If r Is Nothing Then Exit Sub
        If r.RowState = DataRowState.Added Then
            r.Delete()
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to delete this entry?", MsgTitle & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If DeleteRow(r) Then
                r.Delete()
                r.AcceptChanges()
            End If
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub

    Private Sub MasterGridBase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 AndAlso e.Modifiers = Keys.None Then BTN_CLOSE.PerformClick()
        If e.KeyCode = Keys.S AndAlso e.Modifiers = Keys.Control Then BTN_SAVE.PerformClick()
        If e.KeyCode = Keys.Delete AndAlso e.Modifiers = Keys.Control AndAlso BTN_DELETE.Visible Then BTN_DELETE.PerformClick()
    End Sub

    Private Sub GRID_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles GRID.DataError
        LBL_MSG.Text = "Value not valid: " & e.Exception.Message
    End Sub

    Private Sub MasterGridBase_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _CONN IsNot Nothing AndAlso _CONN.State <> ConnectionState.Closed Then _CONN.Close()
    End Sub
End Class
