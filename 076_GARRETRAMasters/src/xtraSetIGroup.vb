' A modal dialog for moving many items into one item group at once, or clearing their group. The
' constructor opens a single MySQL connection that every query on the form reuses. xShow fills the
' group combo, builds the grid and loads all items, in that order, before showing the form. Search
' text and the no-group checkbox reload the grid through LoadItems, ticked rows enable the change
' button, and UpdateGroup writes the chosen group id into each ticked item. Typing an unknown name
' into the combo offers to insert it as a new group, and CloseMe closes the connection when the
' form closes or setup fails.
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Listers
Imports GARRETRA.Printer

Public Class xtraSetIGroup

    Private _Services As Fetch
    Private _Common As comfunc
    Private _CONN As MySqlConnection


    ''' <summary>
    ''' Grid column indexes. All fields stay 0 until SetGrid assigns them, so SetGrid must run
    ''' before LoadItems or any grid handler reads them.
    ''' </summary>
    Private Structure fCol
        Public sel As Int32
        Public item As Int32
        Public grp As Int32
        Public id As Int32
    End Structure
    Private _fCol As fCol

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form from
    ''' inside the constructor.
    ''' </summary>
    Public Sub New(database As String)
        InitializeComponent()
        _Services = New Fetch(database)
        _Common = New comfunc
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' LoadGroups returns True only when at least one group row exists. With none, the form is
    ''' disposed without ever being shown. SetGrid precedes LoadItems because LoadItems writes
    ''' through the _fCol indexes.
    ''' </summary>
    Public Sub xShow(parant As Form)
        Me.Text = "Change Item Group"
        BTN_CHANGE.Enabled = False
        LBL_MSG.Text = ""
        If LoadGroups() Then
            SetGrid()
            LoadItems("")
            Me.ShowDialog(parant)
        Else
            XtraMessageBox.Show("There is no item in Item Group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' The Finally block closes the connection even when Dispose throws. State 0 is
    ''' ConnectionState.Closed, so only an open connection is closed. Exceptions here are swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _Common = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> 0 Then _CONN.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Row 0 is the fixed header. The item column takes whatever width the other visible columns
    ''' leave. For example, in a 600 px grid, SEL 45 plus GROUP 150 makes 195, the hidden ID column
    ''' is skipped, and ITEM gets 600 - 195 - 20 = 385.
    ''' </summary>
    Private Sub SetGrid()
        Dim totLen As Integer = 0
        Try
            With _fCol
                .sel = 0
                .item = 1
                .grp = 2
                .id = 3
            End With
            With FLX
                .SelectionMode = SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 0
                .Cols(_fCol.sel).Caption = "SEL"
                .Cols(_fCol.item).Caption = "ITEM"
                .Cols(_fCol.grp).Caption = "GROUP"
                .Cols(_fCol.id).Caption = "ID"

                .Cols(_fCol.sel).Width = 45
                .Cols(_fCol.item).Width = 0
                .Cols(_fCol.grp).Width = 150
                .Cols(_fCol.id).Visible = False

                ' The header cell's checkbox acts as select-all; FLX_AfterEdit reacts to it.
                .SetCellCheck(0, _fCol.sel, CheckEnum.Unchecked)

                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fCol.item Then
                            totLen += .Cols(i).Width
                        End If
                    End If

                Next
                .Cols(_fCol.item).Width = Me.FLX.Width - totLen - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrid]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub xtraSetIGroup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraSetIGroup_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' "NO GROUP" is always entry 0, and GetGroupID maps index 0 to id 0. Returns False when the
    ''' table is empty or the query fails; the combo then still holds "NO GROUP".
    ''' </summary>
    Private Function LoadGroups() As Boolean
        Dim retval As Boolean = False
        Dim sql As String = "select * from subitemgrp order by GPNAME;"
        Dim dt As New DataTable

        Try
            dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
            With CMB_GROUP
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                .Properties.Items.Add("NO GROUP")
                If dt.Rows.Count > 0 Then
                    For Each r As DataRow In dt.Rows
                        .Properties.Items.Add(r("GPNAME"))
                    Next
                    retval = True
                End If
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[LoadGroups]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Prefix search on ITEMNAME with the text escaped. The left join keeps items whose subgrpid
    ''' matches no group and labels them '[NOT SET]'. Returns True only when the query and grid fill
    ''' succeed.
    ''' </summary>
    Private Function LoadItems(ByVal itm As String) As Boolean
        Dim retval As Boolean = False
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim i As Integer = 0
        Try
            ' Exiting here leaves retval False; the Finally block still disposes the table.
            If IsNothing(_CONN) Then Exit Function
            If Not CHK_NO_GRP.Checked Then
                sql = "select itemmaster.*,ifnull(subitemgrp.GPNAME,'[NOT SET]') AS GNAME from itemmaster left join subitemgrp on (subitemgrp.TrnasID=itemmaster.subgrpid)  " &
                  " where (ITEMNAME like '" & MySqlHelper.EscapeString(itm) & "%') order by ITEMNAME;"
            Else
                ' HAVING filters on the computed GNAME alias, so only items without a matching
                ' group remain.
                sql = "select itemmaster.*,ifnull(subitemgrp.GPNAME,'[NOT SET]') AS GNAME from itemmaster left join subitemgrp on (subitemgrp.TrnasID=itemmaster.subgrpid)  " &
                    " where (ITEMNAME like '" & MySqlHelper.EscapeString(itm) & "%') having (GNAME='[NOT SET]') order by ITEMNAME;"
            End If
            dt = _Services.ExecuteQuery(sql, _CONN).Tables(0)
            LBL_MSG.Text = dt.Rows.Count.ToString & " item(s) found"
            With FLX
                ' One extra row keeps the header at row 0, and data rows start at 1. Each reload
                ' sets every data row's check back to unchecked; the header check is left as it
                ' was.
                .Rows.Count = dt.Rows.Count + 1
                .BeginUpdate()
                For Each r As DataRow In dt.Rows
                    i += 1
                    .SetCellCheck(i, _fCol.sel, CheckEnum.Unchecked)
                    .Item(i, _fCol.item) = r("ITEMNAME")
                    .Item(i, _fCol.grp) = r("GNAME")
                    .Item(i, _fCol.id) = r("TRNASID")
                Next
                .EndUpdate()
            End With

            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[LoadItems]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
Exit_Function:
        Return retval
    End Function
    ''' <summary>
    ''' A header-row check ticks or clears every data row. A data-row check just recomputes whether
    ''' the change button should be enabled.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _fCol.sel Then
            If e.Row = 0 Then
                If FLX.GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                    CheckItems(True)
                Else
                    CheckItems(False)
                End If
            Else
                BTN_CHANGE.Enabled = IsItemSelected()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the SEL column can be edited. An edit started anywhere else is cancelled and the cursor
    ''' moves to SEL on the same row.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        With Me.FLX
            Select Case e.Col
                Case _fCol.sel
                Case Else
                    .Col = _fCol.sel
                    e.Cancel = True
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Lets the user move through the grid with unmodified arrow keys while typing in the search
    ''' box. Up stops at row 1 so the header is never selected, and Down stops at the last row.
    ''' Enter moves focus into the grid.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If (e.Control = False And e.Shift = False And e.Alt = False) And (e.KeyCode = Keys.Down) Then
            If Me.FLX.Row < Me.FLX.Rows.Count - 1 Then
                Me.FLX.Row += 1
                e.Handled = True
            End If
            Exit Sub
        End If

        If (e.Control = False And e.Shift = False And e.Alt = False) And (e.KeyCode = Keys.Up) Then
            If Me.FLX.Row > 1 Then
                Me.FLX.Row -= 1
                e.Handled = True
            End If
            Exit Sub
        End If
        If (e.Control = False And e.Shift = False And e.Alt = False) And (e.KeyCode = Keys.Enter) Then
            Me.FLX.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Every keystroke re-runs the item query. A failed load disables the change button.
    ''' </summary>
    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        If Not LoadItems(Me.TXT_SEARCH.Text) Then
            BTN_CHANGE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Scans every data row with no early exit; True if any SEL cell is checked.
    ''' </summary>
    Private Function IsItemSelected() As Boolean
        Dim retval As Boolean = False
        Try
            With Me.FLX
                For l As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(l, _fCol.sel) = CheckEnum.Checked Then retval = True
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsItemSelected]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Sets or clears every data row's check, then recomputes the button from the actual cell
    ''' states.
    ''' </summary>
    Private Sub CheckItems(ByVal checked As Boolean)
        Try
            With Me.FLX
                For l As Integer = 1 To .Rows.Count - 1
                    If checked Then
                        .SetCellCheck(l, _fCol.sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(l, _fCol.sel, CheckEnum.Unchecked)
                    End If
                Next
                BTN_CHANGE.Enabled = IsItemSelected()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckItems]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Issues one UPDATE per ticked row, each with its own commit. For example, ids 5 and 9 ticked
    ''' with a group whose id is 3 give two statements that set subgrpid=3 for trnasid 5, then
    ''' trnasid 9. "NO GROUP" writes subgrpid=0. The progress bar's maximum is the full row count,
    ''' but it advances only for ticked rows.
    ''' </summary>
    Private Function UpdateGroup() As Boolean
        Dim retval As Boolean = False
        Dim sql As String = ""
        Dim grpID As Long = 0
        Dim itmID As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            BTN_CHANGE.Enabled = False
            FLX.Enabled = False
            Me.PBAR.Focus()
            Me.Refresh()
            With FLX
                Me.PBAR.EditValue = 0
                Me.PBAR.Properties.Maximum = .Rows.Count
                For l As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(l, _fCol.sel) = CheckEnum.Checked Then
                        ' The id comes from the hidden ID column's display text through Val, so
                        ' non-numeric text becomes 0.
                        itmID = CInt(Val(.GetDataDisplay(l, _fCol.id)))
                        grpID = GetGroupID(CMB_GROUP.Text)
                        sql = "update itemmaster set subgrpid=" & grpID & " where (trnasid=" & itmID & "); commit;"
                        ' A failed update jumps past retval = True, so the function returns False.
                        ' Updates already committed for earlier rows stay in place, and the
                        ' Finally block still runs.
                        If Not _Services.ExecuteQuery(sql, True, _CONN) Then GoTo Exit_Function
                        Me.PBAR.EditValue += 1
                        Application.DoEvents()
                    End If
                Next
            End With
            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[UpdateGroup]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Whether the loop succeeds or fails, the grid is re-enabled, the header check is
            ' cleared and the button stays disabled until rows are ticked again.
            BTN_CHANGE.Enabled = False
            FLX.Enabled = True
            FLX.SetCellCheck(0, _fCol.sel, CheckEnum.Unchecked)
            Me.PBAR.EditValue = 0
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
Exit_Function:
        Return retval
    End Function
    ''' <summary>
    ''' The index-0 test uses the combo's selection, not pGroup, so "NO GROUP" returns 0 without a
    ''' query. The name is passed as a parameter. If several rows share the name, the last one read
    ''' wins, and a null id leaves 0.
    ''' </summary>
    Private Function GetGroupID(pGroup As String) As Long
        Dim retval As Long = 0
        Dim sql As String = ""
        Dim dr As MySqlDataReader = Nothing
        Try
            If CMB_GROUP.SelectedIndex = 0 Then Exit Function
            sql = "select trnasid from subitemgrp where (gpname=@gpname);"
            Using cmd As MySqlCommand = New MySqlCommand(sql, _CONN)
                cmd.Parameters.AddWithValue("@gpname", pGroup)
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    Do While dr.Read
                        If Not dr.IsDBNull(0) Then
                            retval = CLng(Val(dr.GetString("trnasid")))
                        End If
                    Loop
                End If
            End Using
        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[GetGroupID]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try
Exit_Function:
        Return retval
    End Function
    ''' <summary>
    ''' The group is changed only after explicit confirmation, with "No" as the default. On success
    ''' all items are reloaded with an empty filter and focus returns to the search box.
    ''' </summary>
    Private Sub BTN_CHANGE_Click(sender As Object, e As EventArgs) Handles BTN_CHANGE.Click
        If XtraMessageBox.Show("Are you sure you want to change the group?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        If UpdateGroup() Then
            LoadItems("")
            Me.TXT_SEARCH.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Re-runs the query with the current search text so the no-group filter applies immediately.
    ''' </summary>
    Private Sub CHK_NO_GRP_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_NO_GRP.CheckedChanged
        LoadItems(Me.TXT_SEARCH.Text)
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the combo. The name is trimmed and upper-cased, and blank or "NO
    ''' GROUP" is ignored. Only a newly inserted group causes the list to reload and the new name to
    ''' be put back as the combo text; an existing name returns 0 and nothing changes.
    ''' </summary>
    Private Sub CMB_GROUP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMB_GROUP.Validating
        Dim newGroup As String = CMB_GROUP.Text.Trim.ToUpper
        If newGroup = "" OrElse newGroup = "NO GROUP" Then Exit Sub
        If AddNewSubGroup(newGroup) > 0 Then
            LoadGroups()
            CMB_GROUP.Text = newGroup
        End If
    End Sub
    ''' <summary>
    ''' The group is inserted only when IsEntryExist returns Nothing for the name and the user
    ''' confirms. The new trnasid comes from _Common.GetMaxNo on subitemgrp and is returned. The
    ''' result is 0 when the name exists, the user declines, or an error occurs.
    ''' </summary>
    Private Function AddNewSubGroup(ByVal groupname As String) As Integer
        Dim retval As Integer = 0
        Dim sql As String = ""
        Dim lastNo As Integer = 0
        Try
            groupname = groupname.Trim.ToUpper
            If IsNothing(_Common.IsEntryExist("subitemgrp", "trnasid", "gpname", groupname, _CONN, "")) Then
                If XtraMessageBox.Show("Group not found! Do you want to add as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then Exit Function
                lastNo = CInt(_Common.GetMaxNo("subitemgrp", "trnasid", _CONN, ""))
                sql = "insert into subitemgrp (trnasid,gpname) values (@trnasid,@gpname); commit;"
                Using cmd As MySqlCommand = New MySqlCommand(sql, _CONN)
                    cmd.Parameters.AddWithValue("@trnasid", lastNo)
                    cmd.Parameters.AddWithValue("@gpname", groupname)
                    cmd.ExecuteNonQuery()
                End Using
                retval = lastNo
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AddNewSubGroup]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
End Class
