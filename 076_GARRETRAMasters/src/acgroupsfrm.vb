Namespace Global.acgroups

    ''' <summary>
    ''' Account groups, Masters > Account Group > Group: the groups of acgroupmaster with their head
    ''' (AcGpType 1 Trading account, 2 Profit &amp; Loss account, 3 Balance sheet, as the trial balance
    ''' reads it), code, schedule (order in the statements), Show and Summary flags (1 or 0). A group
    ''' needs a name no other group has and a head of 1 to 3; a new group goes in through the
    ''' procedure insert_account_grop and is scheduled after the others. The accounts keep the
    ''' group's name and head in their own row (accountmaster.acgpname/acgptype), so a change of the
    ''' group is written to its accounts too; a group that accounts are in is not deleted.
    ''' </summary>
    Public Class acgroupsfrm
        Inherits GARRETRA.Masters.MasterGridBase

        ''' <summary>The groups are one list for all companies of the year.</summary>
        Public Sub ShowMeNow(ByVal parant As Form, ByVal databaseName As String, ByVal companyID As Integer, ByVal msgTitle As String)
            If msgTitle IsNot Nothing AndAlso msgTitle.Length > 0 Then Me.MsgTitle = msgTitle
            If Connect(databaseName) Then ShowChild(parant, "Account Groups")
        End Sub

        Protected Overrides Function LoadTable() As DataTable
            Return Query("select trnasid,acgpname,acgptype,accd,`schedule`,`show`,showsumery from acgroupmaster order by acgptype,`schedule`,acgpname;")
        End Function

        Protected Overrides Sub SetColumns()
            GRID.Columns("trnasid").Visible = False
            GRID.Columns("acgpname").HeaderText = "Group"
            GRID.Columns("acgptype").HeaderText = "Head (1 Trading, 2 P&L, 3 Bal. Sheet)"
            GRID.Columns("accd").HeaderText = "Code"
            GRID.Columns("schedule").HeaderText = "Schedule"
            GRID.Columns("show").HeaderText = "Show (1/0)"
            GRID.Columns("showsumery").HeaderText = "Summary (1/0)"
        End Sub

        Private Shared Function Flag(ByVal v As Object) As String
            Dim s As String = ("" & v.ToString).Trim.ToUpper
            Return If(s = "1" OrElse s = "Y" OrElse s = "YES" OrElse s = "TRUE", "1", "0")
        End Function

        Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
            Dim id As Integer = If(IsDBNull(row("trnasid")), 0, CInt(row("trnasid")))
            Dim name As String = ("" & row("acgpname").ToString).Trim.ToUpper
            Dim head As Integer = CInt(Val("" & row("acgptype").ToString))
            If name.Length = 0 Then Return Refuse("Group name not valid.")
            If head < 1 OrElse head > 3 Then Return Refuse("[" & name & "] Head must be 1 (Trading), 2 (Profit & Loss) or 3 (Balance Sheet).")
            If CInt(Scalar("select count(*) from acgroupmaster where (upper(trim(acgpname))=@p0) and (trnasid<>@p1);", name, id)) > 0 Then
                Return Refuse("[" & name & "] already exists.")
            End If
            Dim code As String = ("" & row("accd").ToString).Trim.ToUpper
            Dim sched As String = ("" & row("schedule").ToString).Trim
            If id = 0 Then
                id = CInt(_Services.GetMaxNo("acgroupmaster", "TrnasID", "", _CONN))
                Exec("call insert_account_grop(@p0,@p1,@p2,@p3);", id, head, name, code)
                If sched.Length = 0 Then sched = CInt(Scalar("select count(*) from acgroupmaster;")).ToString("00")
            End If
            Exec("update acgroupmaster set acgpname=@p1,acgptype=@p2,accd=@p3,`schedule`=@p4,`show`=@p5,showsumery=@p6 where (trnasid=@p0);",
                 id, name, head, code, sched, Flag(row("show")), Flag(row("showsumery")))
            Exec("update accountmaster set acgpname=@p1,acgptype=@p2 where (actypegrpid=@p0);", id, name, head.ToString)
            row("trnasid") = id
            row("acgpname") = name
            row("accd") = code
            row("schedule") = sched
            row("show") = Flag(row("show"))
            row("showsumery") = Flag(row("showsumery"))
            Return True
        End Function

        Protected Overrides Function DeleteRow(ByVal row As DataRow) As Boolean
            Dim id As Integer = CInt(row("trnasid", DataRowVersion.Original))
            If CInt(Scalar("select count(*) from accountmaster where (actypegrpid=@p0);", id)) > 0 Then
                Return Refuse("[" & row("acgpname", DataRowVersion.Original).ToString & "] has accounts and cannot be deleted.")
            End If
            Return Exec("delete from acgroupmaster where (trnasid=@p0);", id) > 0
        End Function
    End Class

    ''' <summary>
    ''' Group scheduler, Masters > Account Group > Group Scheduler: the groups in the order of their
    ''' schedule, which the balance sheet, trial balance and registers sort on. Up and Down
    ''' (Ctrl+Up/Ctrl+Down) move the current group; Save numbers the groups 01, 02... in the order
    ''' shown.
    ''' </summary>
    Public Class acgschfrm
        Inherits GARRETRA.Masters.MasterGridBase

        Private WithEvents BTN_UP As New Button With {.Text = "Move &Up"}
        Private WithEvents BTN_DOWN As New Button With {.Text = "Move D&own"}

        Public Sub New(ByVal databasename As String)
            PNL_TOP.Controls.AddRange(New Control() {BTN_UP, BTN_DOWN})
            BTN_DELETE.Visible = False
            GRID.ReadOnly = True
            GRID.AllowUserToAddRows = False
            GRID.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Connect(databasename)
        End Sub

        Public Sub ShowMeNow(ByVal parant As Form)
            ShowChild(parant, "Group Scheduler")
        End Sub

        Protected Overrides Function LoadTable() As DataTable
            Return Query("select trnasid,acgpname,acgptype,`schedule` from acgroupmaster order by `schedule`,acgpname;")
        End Function

        Protected Overrides Sub SetColumns()
            GRID.Columns("trnasid").Visible = False
            GRID.Columns("acgpname").HeaderText = "Group"
            GRID.Columns("acgptype").HeaderText = "Head"
            GRID.Columns("schedule").HeaderText = "Schedule"
        End Sub

        ''' <summary>
        ''' Swaps the group at index with its neighbour (delta -1 up, +1 down) and numbers all groups
        ''' again in the new order; the numbers are as wide as the count needs, at least two digits.
        ''' </summary>
        Private Function MoveRow(ByVal index As Integer, ByVal delta As Integer) As Boolean
            Dim other As Integer = index + delta
            If index < 0 OrElse other < 0 OrElse other >= DTBL.Rows.Count Then Return False
            Dim items As Object() = DTBL.Rows(index).ItemArray
            DTBL.Rows(index).ItemArray = DTBL.Rows(other).ItemArray
            DTBL.Rows(other).ItemArray = items
            Dim fmt As String = New String("0"c, Math.Max(2, DTBL.Rows.Count.ToString.Length))
            For i As Integer = 0 To DTBL.Rows.Count - 1
                Dim no As String = (i + 1).ToString(fmt)
                If DTBL.Rows(i)("schedule").ToString <> no Then DTBL.Rows(i)("schedule") = no
            Next
            If GRID.Rows.Count > other Then GRID.CurrentCell = GRID.Rows(other).Cells("acgpname")
            Return True
        End Function

        Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
            Exec("update acgroupmaster set `schedule`=@p1 where (trnasid=@p0);", row("trnasid"), row("schedule"))
            Return True
        End Function

        Private Sub BTN_UP_Click(sender As Object, e As EventArgs) Handles BTN_UP.Click
            If GRID.CurrentRow IsNot Nothing Then MoveRow(GRID.CurrentRow.Index, -1)
        End Sub

        Private Sub BTN_DOWN_Click(sender As Object, e As EventArgs) Handles BTN_DOWN.Click
            If GRID.CurrentRow IsNot Nothing Then MoveRow(GRID.CurrentRow.Index, 1)
        End Sub

        Private Sub acgschfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.Up Then BTN_UP.PerformClick() : e.Handled = True
            If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.Down Then BTN_DOWN.PerformClick() : e.Handled = True
        End Sub
    End Class

End Namespace
