''' <summary>
''' The "Home" panel of the main window: an MDI child on the left that shows the open company
''' and lists the jobs of the menu bar as a tree. MDI_frm_Main_Load activates it, and the
''' transaction menu builder refreshes it once the menus have been rebuilt. Its caption "Home"
''' is the one child that CheckChildFormOpen does not count as an open window.
''' </summary>
Public Class InfoPanel

    Private _mdi As MDI_frm_Main

    ''' <summary>
    ''' Shows the panel as a child of the main window, along its left edge, and fills it.
    ''' </summary>
    Public Sub ActivateMe(ByVal mdi As MDI_frm_Main)
        _mdi = mdi
        Me.MdiParent = mdi
        Me.Location = New Point(0, 0)
        Dim client As MdiClient = mdi.Controls.OfType(Of MdiClient)().FirstOrDefault()
        If client IsNot Nothing Then Me.Height = client.ClientSize.Height - 4
        RefreshMenus()
        Me.Show()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the menu bar: only items that are shown (Available), without
    ''' separators and empty captions. While no company is open the tree offers to open one.
    ''' </summary>
    Public Sub RefreshMenus()
        If _mdi Is Nothing Then Exit Sub
        If InitializeApp.gblCompanyID = 0 Then
            lblInfo.Text = "No company open." & vbCrLf & My.Application.Info.Title
        Else
            lblInfo.Text = StrConv(InitializeApp.gblCompanyName, VbStrConv.ProperCase) & vbCrLf & "Year: " & InitializeApp.gblACYear
        End If
        tvMenus.BeginUpdate()
        tvMenus.Nodes.Clear()
        If InitializeApp.gblCompanyID = 0 Then
            Dim openNode As TreeNode = tvMenus.Nodes.Add("OpenCompany", "Open Company")
            ' The companies registered in defaultsas, one node each: "NAME [yyyy-yyyy]". As in the
            ' company lists (ControlBindings), an auditor given companies in User Management sees
            ' only those, and a company hidden in Change Company Data is left out.
            Dim allowed As String = ""
            If New GARRETRA.Common.comfunc().IsUserIsAuditor(InitializeApp.gblUserID, InitializeApp.mysql_conn) Then
                Using privileges As New GARRETRA.Users.Privileges
                    allowed = privileges.GetCompanyAllowedIDsOfUser(InitializeApp.gblUserID, InitializeApp.mysql_conn)
                End Using
            End If
            Dim companies As New DataTable
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("select coname, coayear from " & InitializeApp.gbl_DB_PREFIX & "defaultsas.existedcompanyinfo where (visible=1) and (@ids='' or find_in_set(coid, @ids)) order by coayear desc, coname;", InitializeApp.mysql_conn)
                da.SelectCommand.Parameters.AddWithValue("@ids", allowed)
                da.Fill(companies)
            End Using
            For Each co As DataRow In companies.Rows
                Dim node As TreeNode = openNode.Nodes.Add("Company", co("coname").ToString & " [" & co("coayear").ToString & "]")
                node.Tag = New String() {co("coname").ToString, co("coayear").ToString}
            Next
            openNode.Expand()
        End If
        For Each item As ToolStripItem In _mdi.munMain.Items
            AddMenuNode(tvMenus.Nodes, item)
        Next
        tvMenus.EndUpdate()
    End Sub

    Private Sub AddMenuNode(ByVal nodes As TreeNodeCollection, ByVal item As ToolStripItem)
        ' A hidden menu reports Available = False, so closed-company menus stay out of the tree.
        If TypeOf item Is ToolStripSeparator OrElse Not item.Available Then Exit Sub
        Dim caption As String = ("" & item.Text).Replace("&", "").Trim
        If caption.Length = 0 Then Exit Sub
        Dim node As TreeNode = nodes.Add(caption)
        node.Tag = item
        node.ToolTipText = item.ToolTipText
        Dim menu As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
        If menu IsNot Nothing Then
            For Each child As ToolStripItem In menu.DropDownItems
                AddMenuNode(node.Nodes, child)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs the job of the chosen node: its menu item is clicked, as from the menu bar. "Open
    ''' Company" calls the main window's company dialog (a new company), one of its companies opens
    ''' that company; either way the tree is rebuilt for the menus it shows.
    ''' </summary>
    Private Sub RunNode(ByVal node As TreeNode)
        If node Is Nothing Then Exit Sub
        If node.Name = "OpenCompany" Then
            Dim owner As Object = _mdi
            If owner.ShowNewCo() Then RefreshMenus()
        ElseIf node.Name = "Company" Then
            Dim co() As String = CType(node.Tag, String())
            If _mdi.OpenCompany(co(0), co(1)) Then
                Call New Utilities.MDIForm().SetMenuStrip(True, "")
                RefreshMenus()
            End If
        ElseIf TypeOf node.Tag Is ToolStripMenuItem Then
            Dim item As ToolStripMenuItem = CType(node.Tag, ToolStripMenuItem)
            If item.Enabled AndAlso item.DropDownItems.Count = 0 Then item.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Window > Close All closes the windows the user opened; Home, the one child not counted as an
    ''' open window, stays (without it no company could be opened). It closes with the main window.
    ''' </summary>
    Private Sub InfoPanel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

    Private Sub tvMenus_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvMenus.NodeMouseDoubleClick
        RunNode(e.Node)
    End Sub

    Private Sub tvMenus_KeyDown(sender As Object, e As KeyEventArgs) Handles tvMenus.KeyDown
        If e.KeyCode = Keys.Enter Then RunNode(tvMenus.SelectedNode)
    End Sub

End Class
