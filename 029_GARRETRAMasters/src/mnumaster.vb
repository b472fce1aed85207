' Windows Forms MDI child screen for adding, editing and deleting menu points, which are the rows
' of the menumaster table listed under fixed transaction and inventory heads. ShowMeNow checks the
' user's privilege and builds the head tree from the company type. RefreshData then fills the tree
' with stored points and loads the account, template, stock-type and parent-menu lists. Selecting
' a node drives the form: the editor is reset, options suited to the head are enabled, and a new
' point is prepared or a stored one is loaded. Every query shares one MySQL connection, which the
' constructor opens and CloseMe closes.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Users
Imports RaldaDor

''' <summary>
''' The form keeps its state in control Tags rather than in fields. Combo Tags hold the chosen ids.
''' The menu-name Tag holds the edited point's id, which is 0 for a new point. The Tags of
''' pnl_menupdata and cmb_TranType hold the loaded MenuType. Button captions act as the save/update
''' and close/cancel mode flags.
''' </summary>
Public Class mnumaster
    Inherits System.Windows.Forms.Form
    ' *** EXCEPTION HANDLING ROUTINE *** 22/OCT/2013
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        System.Windows.Forms.MessageBox.Show("An exception was encountered." & vbCrLf & _
                                             "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                                             "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                                             "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                                              ErrMsg, My.Application.Info.Title, _
                                              System.Windows.Forms.MessageBoxButtons.OK, _
                                              MessageBoxIcon.Warning)

    End Sub
    ' END OF EXCEPTION HANDLING ROUTINE

    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Company id sent as pCompanyID with every saved menu point. It is set in ShowMeNow only after
    ''' the privilege check passes.
    ''' </summary>
    Dim COMPANY_ID As Integer = 0
    ''' <summary>
    ''' Single connection opened in the constructor and passed to every query and every Services
    ''' call. It stays open until CloseMe runs, so nothing here may close it early.
    ''' </summary>
    Dim CONN As MySqlConnection
    ''' <summary>
    ''' Cached account rows with the columns AC_NAME, AC_GR_NAME, AC_GRP_TYPE, ID and ACCODE.
    ''' SetAccountInfo looks rows up here by ID instead of querying again. LoadAccounts replaces the
    ''' cache.
    ''' </summary>
    Dim DTBLE_AC As DataTable
    ''' <summary>
    ''' Only the first three letters of this value, upper-cased, are used by AddChildMenus to decide
    ''' which inventory heads to build.
    ''' </summary>
    Dim COMPANY_TYPE As String = ""

    ''' <summary>
    ''' Sets cmbStkType.Tag to 0 so that Val on it reads 0 before any stock type is chosen. Creates
    ''' an empty account table so that SetAccountInfo and CloseMe have an object to work on before
    ''' LoadAccounts runs. Opens the shared connection immediately, so a connection failure surfaces
    ''' here rather than in a later query.
    ''' </summary>
    Public Sub New(databasename As String)

        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        cmbStkType.Tag = 0
        DTBLE_AC = New DataTable()
        Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection string comes from the Services helper built for the given database name,
        ' so both talk to the same database.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()


    End Sub
    ''' <summary>
    ''' Entry point used instead of Show. It needs the connection already opened by the constructor,
    ''' because the privilege check queries through it. On any failure it calls CloseMe and the form
    ''' is never shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParantFrm As System.Windows.Forms.Form, _
                         ByVal CompanyID As Integer, ByVal co_type As String, ByVal pUserID As Integer)

        Me.MdiParent = ParantFrm

        Using UP As New GARRETRA.Users.Privileges
            Dim UserMenu As Boolean = False

            ' Asks for the "all" standard privilege for this user. Any result other than True ends
            ' in the permission message and CloseMe.
            UserMenu = UP.GetStandardPrivilege(pUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.all, CONN)

            If UserMenu = True Then

                ' COMPANY_TYPE must be set before AddChildMenus runs below, because that method
                ' branches on it to build the inventory heads.
                COMPANY_ID = CompanyID

                COMPANY_TYPE = co_type

                Me.Text = "Menu Point"

                ' Resets the combos and labels to a blank starting state. Delete and property stay
                ' disabled until LoadMenuPointData loads a stored point.
                cmb_entry_typs.SelectedIndex = 0
                cmb_TranType.SelectedIndex = 0
                lbl_ac_code.Text = ""
                lbl_acName.Text = ""
                lbl_group.Text = ""
                lbl_ac_grp_type.Text = ""
                lblu_ac_details.Text = "Account Info"
                btn_delete.Enabled = False
                btn_property.Enabled = False

                ShowTVRefresh(False)
                PreviewEPT(False)
                ' AddChildMenus builds the tree once here to check that it works. RefreshData then
                ' rebuilds the tree and loads all the lookup lists before the form is shown.
                If AddChildMenus() = True Then

                    RefreshData()

                    Me.Show()
                Else
                    CloseMe()
                End If
            Else
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title & " - UM", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

                CloseMe()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Shows or hides the overlay panel that covers the tree during long reloads. The spinner is
    ''' centred from the panel size; for example, a 300x200 panel with a 32x32 spinner puts it at
    ''' Left 134 and Top 84.
    ''' </summary>
    Private Sub ShowTVRefresh(ByVal mShow As Boolean)
        If mShow Then
            pic_spinner.Left = CInt((pnl_tv_refresh.Width - pic_spinner.Width) / 2)
            pic_spinner.Top = CInt((pnl_tv_refresh.Height - pic_spinner.Height) / 2)
            pnl_tv_refresh.BringToFront()
            pnl_tv_refresh.Visible = True
        Else
            pnl_tv_refresh.SendToBack()
            pnl_tv_refresh.Visible = False
        End If
        ' Lets the UI repaint so the overlay actually appears or disappears before the caller
        ' starts blocking database work.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Releases the cached account table, the Services helper and the form itself. It is reached
    ''' from FormClosed and from the failure paths in ShowMeNow. Any error is swallowed, so cleanup
    ''' never raises.
    ''' </summary>
    Private Sub CloseMe()
        Try
            ' ==== OPTIMIZED CODE ====
            ' REMOVE ACCOUNT TABLE FROM MEMORY 2014/Dec/05
            DTBLE_AC.Dispose()
            Services.Dispose()
            Dispose(True)
            System.GC.SuppressFinalize(Me)
            ' END OF OPTIMIZED CODE

        Catch ex As Exception
            ' Suppress all kind of errors due to unknown reason
        Finally
            ' Runs even when a Dispose call fails, so the shared connection is closed in every
            ' case.
            If Not Me.CONN.State = ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lays controls out from the bottom-right corner, with 5 px gaps. Close sits in the corner,
    ''' and Save, Refresh, Property and Delete follow to its left. Example: a 900-wide form with a
    ''' 100-wide Close button gives Close.Left 795 and, for a 90-wide Save, Save.Left 700. The
    ''' preview panel sits above the buttons, and the list and data panels share the space above it.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            btn_Close.Top = Me.Height - btn_Close.Height - 5
            btn_Close.Left = Me.Width - btn_Close.Width - 5

            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 5

            btn_refresh.Top = btn_Close.Top
            btn_refresh.Left = btn_Save.Left - btn_refresh.Width - 5

            btn_property.Top = btn_Close.Top
            btn_property.Left = btn_refresh.Left - btn_property.Width - 5

            btn_delete.Top = btn_Close.Top
            btn_delete.Left = btn_property.Left - btn_delete.Width - 5

            pnl_ept_prev.Left = 5
            pnl_ept_prev.Top = btn_Close.Top - pnl_ept_prev.Height - 5
            pnl_ept_prev.Width = btn_Close.Left + btn_Close.Width - 5

            pnl_pmnu_list.Left = 5
            pnl_pmnu_list.Top = 5
            pnl_pmnu_list.Height = pnl_ept_prev.Top - 8
            ' The list panel takes whatever width remains once the data panel's fixed width and
            ' the 3 px gap are subtracted from the span that ends at Close's right edge.
            pnl_pmnu_list.Width = btn_Close.Left + btn_Close.Width - pnl_menupdata.Width - pnl_pmnu_list.Left - 3

            pnl_menupdata.Left = pnl_pmnu_list.Left + pnl_pmnu_list.Width + 3
            pnl_menupdata.Top = pnl_pmnu_list.Top
            pnl_menupdata.Height = pnl_pmnu_list.Height
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrl")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from scratch and then fills it through AddChildTreeNodes. It returns True
    ''' once both have run. AddChildTreeNodes handles its own errors, so a failure there still gives
    ''' True here.
    ''' </summary>
    Private Function AddChildMenus() As Boolean
        AddChildMenus = False
        Try
            With trview
                ' ========================================================================
                ' The below section of code for tree view object needs special attention
                ' ========================================================================

                Dim trns_menu As System.Windows.Forms.TreeNode
                ' Clearing first means each rebuild starts from raw head captions.
                ' AddChildTreeNodes depends on this, because it queries by head text before
                ' appending the item count to it.
                .Nodes.Clear()
                .BeginUpdate()
                trns_menu = New System.Windows.Forms.TreeNode
                ' The node key (Name) is what later code reads through Parent.Name. The Name stays
                ' the plain head name, while the Text gains an item count.
                trns_menu = .Nodes.Add("KEY_TR", "Transactions")
                trns_menu.Tag = "NONE"
                trns_menu.ForeColor = Color.Blue
                ' Each transaction head is tagged TRANS. trview_AfterSelect uses this tag to
                ' route, and the head's non-numeric Name then keeps the data panel disabled.
                trns_menu.Nodes.Add("Purchases", "Purchases").Tag = "TRANS"
                trns_menu.Nodes.Add("Sales", "Sales").Tag = "TRANS"
                trns_menu.Nodes.Add("Payments", "Payments").Tag = "TRANS"
                trns_menu.Nodes.Add("Receipts", "Receipts").Tag = "TRANS"
                trns_menu.Nodes.Add("Journals", "Journals").Tag = "TRANS"
                trns_menu.Nodes.Add("Purchase Returns", "Purchase Returns").Tag = "TRANS"
                trns_menu.Nodes.Add("Sale Returns", "Sale Returns").Tag = "TRANS"
                trns_menu.Nodes.Add("Debit Note", "Debit Note").Tag = "TRANS"
                trns_menu.Nodes.Add("Credit Note", "Credit Note").Tag = "TRANS"
                trns_menu.Nodes.Add("Purchase Order", "Purchase Order").Tag = "TRANS"
                trns_menu.Nodes.Add("Sale Order", "Sale Order").Tag = "TRANS"
                trns_menu.Nodes.Add("Packing Slip", "Packing Slip").Tag = "TRANS"
                trns_menu.ExpandAll()
                Application.DoEvents()

                ' =========================================================================
                ' CHECK FOR COMPANY TYPE BEFORE THE ADDITION OF ANY NAME OF ITEM
                ' =========================================================================

                ' ******* SELECT CASE CONDITIONS *******

                Select Case Mid(COMPANY_TYPE, 1, 3).ToUpper

                    ' --------------------------------------
                    ' APPLICABLE FOR ACCOUTING MANAGEMENT
                    ' --------------------------------------

                    Case "ENG", "COM", "AAD"
                        ' SHOW NOTHING.

                        ' ---------------------------------------------------------------
                        ' APPLICABLE FOR AGENCY MANAGEMENT + OTHER WHOLESALE BUSSINESS
                        ' ---------------------------------------------------------------
                    Case "AGE"
                        ' Reached when the first three letters of the company type are AGE. ENG,
                        ' COM and AAD get no inventory root at all, and any other value, including
                        ' a blank one, falls to the full list below.
                        Dim invt_menu As System.Windows.Forms.TreeNode
                        invt_menu = New System.Windows.Forms.TreeNode
                        invt_menu = .Nodes.Add("KEY_INV", "Inventories")
                        invt_menu.Tag = "NONE"
                        invt_menu.ForeColor = Color.Blue
                        invt_menu.Nodes.Add("Sale Challan", "Sale Challan").Tag = "INV1"
                        invt_menu.ExpandAll()

                        ' ---------------------------------------------------------------
                        ' APPLICABLE FOR READY MADE GARMENTS INDUSTRIES
                        ' ---------------------------------------------------------------
                    Case Else
                        ' show All

                        Dim invt_menu As System.Windows.Forms.TreeNode
                        ' Default branch that builds all twelve inventory heads, each tagged INV1.
                        ' Their names must match the cases in GetMenuTypeHeadValue, SetTransType
                        ' and EnableDisableItems.
                        invt_menu = New System.Windows.Forms.TreeNode
                        invt_menu = .Nodes.Add("KEY_INV", "Inventories")
                        invt_menu.Tag = "NONE"
                        invt_menu.ForeColor = Color.Blue
                        invt_menu.Nodes.Add("Purchase", "Purchase").Tag = "INV1"
                        invt_menu.Nodes.Add("Sale Challan", "Sale Challan").Tag = "INV1"
                        invt_menu.Nodes.Add("Mill Outward", "Mill Outward").Tag = "INV1"
                        invt_menu.Nodes.Add("Mill Inward", "Mill Inward").Tag = "INV1"
                        invt_menu.Nodes.Add("Handwork Outward", "Handwork Outward").Tag = "INV1"
                        invt_menu.Nodes.Add("Handwork Inward", "Handwork Inward").Tag = "INV1"
                        invt_menu.Nodes.Add("Inward", "Inward").Tag = "INV1"
                        invt_menu.Nodes.Add("Outward", "Outward").Tag = "INV1"
                        invt_menu.Nodes.Add("Production", "Production").Tag = "INV1"
                        invt_menu.Nodes.Add("Consumption", "Consumption").Tag = "INV1"
                        invt_menu.Nodes.Add("Transfer", "Transfer").Tag = "INV1"
                        invt_menu.Nodes.Add("Cutting Challan", "Cutting Challan").Tag = "INV1"
                        invt_menu.ExpandAll()
                End Select

                .EndUpdate()
            End With

            Application.DoEvents()

            ' Child points are loaded only after EndUpdate, because AddChildTreeNodes iterates the
            ' finished root and head nodes and manages its own update batching.
            Call AddChildTreeNodes()
            AddChildMenus = True
        Catch ex As Exception
            AddChildMenus = False
            Exceptions(ex.Message, "AddChildMenus")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Maps a head name, case-insensitively, to its position within its root: 0 to 11 for
    ''' transaction heads and again 0 to 11 for inventory heads. An unknown name also yields 0,
    ''' which cannot be told apart from Purchases or Purchase.
    ''' </summary>
    Private Function GetMenuTypeHeadValue(ByVal parentmenuname As String) As Integer
        GetMenuTypeHeadValue = 0
        Try
            ' Every Case string is upper-cased just like the argument, so callers may pass any
            ' casing of the head name.
            Select Case parentmenuname.ToUpper
                ' ----------------------
                ' FOR TRANSACTION MENUS
                ' ----------------------
                Case "Purchases".ToUpper

                    GetMenuTypeHeadValue = 0
                Case "Sales".ToUpper

                    GetMenuTypeHeadValue = 1
                Case "Payments".ToUpper

                    GetMenuTypeHeadValue = 2
                Case "Receipts".ToUpper

                    GetMenuTypeHeadValue = 3
                Case "Journals".ToUpper

                    GetMenuTypeHeadValue = 4
                Case "Purchase Returns".ToUpper

                    GetMenuTypeHeadValue = 5
                Case "Sale Returns".ToUpper

                    GetMenuTypeHeadValue = 6
                Case "Debit Note".ToUpper

                    GetMenuTypeHeadValue = 7
                Case "Credit Note".ToUpper

                    GetMenuTypeHeadValue = 8
                Case "Purchase Order".ToUpper
                    GetMenuTypeHeadValue = 9
                Case "Sale Order".ToUpper
                    GetMenuTypeHeadValue = 10
                Case "Packing Slip".ToUpper
                    GetMenuTypeHeadValue = 11

                    ' ----------------------
                    ' FOR INVENTORY MENUS
                    ' ----------------------
                Case "Purchase".ToUpper

                    ' Inventory heads reuse the same 0 to 11 range. The INV1 or TRANS tag, not
                    ' this number, tells the two roots apart.
                    GetMenuTypeHeadValue = 0
                Case "Sale Challan".ToUpper

                    GetMenuTypeHeadValue = 1
                Case "Mill Outward".ToUpper

                    GetMenuTypeHeadValue = 2
                Case "Mill Inward".ToUpper

                    GetMenuTypeHeadValue = 3
                Case "Handwork Outward".ToUpper

                    GetMenuTypeHeadValue = 4
                Case "Handwork Inward".ToUpper

                    GetMenuTypeHeadValue = 5
                Case "Inward".ToUpper

                    GetMenuTypeHeadValue = 6
                Case "Outward".ToUpper

                    GetMenuTypeHeadValue = 7
                Case "Production".ToUpper

                    GetMenuTypeHeadValue = 8
                Case "Consumption".ToUpper

                    GetMenuTypeHeadValue = 9
                Case "Transfer".ToUpper

                    GetMenuTypeHeadValue = 10
                Case "Cutting Challan".ToUpper

                    GetMenuTypeHeadValue = 11

            End Select
            Application.DoEvents()
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuTypeHeadValue")
        End Try
    End Function
    ''' <summary>
    ''' For each head under each root, this loads that head's rows from menumaster and adds an [ADD
    ''' NEW] node followed by one node per stored point. Each node stores the head's position from
    ''' GetMenuTypeHeadValue in ToolTipText, which SaveMnuPoint later reads back as the header id.
    ''' </summary>
    Private Sub AddChildTreeNodes()
        ' -------------------------------
        ' SHOW ITEMS FROM MENUMASTER
        ' -------------------------------
        Dim _childtbl As New DataTable
        Dim _query As String = ""
        Dim _parentmenu As String = ""
        Dim _count As Integer = 1
        Dim chield_node As New System.Windows.Forms.TreeNode
        Dim mtrans_type As String = ""
        Dim mNode, head_node As System.Windows.Forms.TreeNode
        Try
            With trview
                ' Only two levels are walked, roots and then heads. Child points already added are
                ' never revisited because they are created inside the inner loop.
                For Each mNode In .Nodes
                    For Each head_node In mNode.Nodes
                        Application.DoEvents() ' that's what we urgently need in this situation.
                        ' Reset drops both rows and columns, so each head's Fill starts with an
                        ' empty table rather than appending to the previous head's rows.
                        _childtbl.Reset()
                        ' The raw head text is kept in _parentmenu and mtrans_type before the
                        ' caption is rewritten with its item count below.
                        _parentmenu = head_node.Text
                        head_node.ForeColor = Color.Red ' enough change the clor to distinguish as parent node.
                        _count = 1
                        mtrans_type = head_node.Text
                        ' Rows are matched on ParantMenu against the head's current text. That
                        ' text is still the plain name because AddChildMenus just recreated the
                        ' node. Rows are ordered by MenuType.
                        _query = "SELECT TrnasID,MenuDesc,MenuType,menu_for FROM menumaster " & _
                                                                 "WHERE ParantMenu=@parantmenu ORDER BY MenuType;"
                        Using _da As New MySqlDataAdapter(_query, CONN)
                            _da.SelectCommand.Parameters.AddWithValue("@parantmenu", head_node.Text)
                            _da.Fill(_childtbl)
                        End Using
                        ' Example: a Sales head with 3 rows becomes "Sales [3 Item(s)]". Its Name
                        ' stays "Sales".
                        head_node.Text = _parentmenu & " [" & _childtbl.Rows.Count.ToString & " Item(s)]"
                        .BeginUpdate()
                        If _childtbl.Rows.Count > 0 Then
                            For Each dr As DataRow In _childtbl.Rows
                                Application.DoEvents()

                                ' The child tag comes from each row's menu_for column ("T" gives
                                ' TRANS, anything else gives INV1), not from the head it sits
                                ' under.
                                If dr("menu_for").ToString.ToUpper = "T" Then
                                    ' _count is reset per head and guarantees a single [ADD NEW]
                                    ' node, added just before the first stored point.
                                    If _count = 1 Then
                                        chield_node = head_node.Nodes.Add("-1", "[ADD NEW]")
                                        chield_node.Tag = "TRANS"
                                        ' The head position is stored as text in ToolTipText.
                                        ' SaveMnuPoint reads it back with Val to pick the MenuType
                                        ' rule.
                                        chield_node.ToolTipText = GetMenuTypeHeadValue(mtrans_type)
                                        _count = _count + 1
                                    End If

                                    ' Node Name is the row's TrnasID. trview_AfterSelect treats a
                                    ' numeric Name of 0 or more as a stored point, and "-1" as
                                    ' [ADD NEW]. Captions are shown in proper case.
                                    chield_node = head_node.Nodes.Add(dr("TrnasID").ToString, StrConv(dr("MenuDesc").ToString, VbStrConv.ProperCase))
                                    chield_node.Tag = "TRANS"
                                    chield_node.ToolTipText = GetMenuTypeHeadValue(mtrans_type)
                                Else
                                    If _count = 1 Then
                                        chield_node = head_node.Nodes.Add("-1", "[ADD NEW]")
                                        chield_node.Tag = "INV1"
                                        chield_node.ToolTipText = GetMenuTypeHeadValue(mtrans_type)
                                        _count = _count + 1
                                    End If

                                    chield_node = head_node.Nodes.Add(dr("TrnasID").ToString, StrConv(dr("MenuDesc").ToString, VbStrConv.ProperCase))
                                    chield_node.Tag = "INV1"
                                    chield_node.ToolTipText = GetMenuTypeHeadValue(mtrans_type)
                                End If
                            Next
                        Else
                            ' A head with no stored rows still gets an [ADD NEW] node. That node
                            ' inherits the head's own tag so the right editor path is used.
                            chield_node = head_node.Nodes.Add("-1", "[ADD NEW]")
                            chield_node.Tag = head_node.Tag
                            chield_node.ToolTipText = GetMenuTypeHeadValue(mtrans_type)
                        End If
                        .EndUpdate()
                    Next
                Next
                ' Selecting the first root raises AfterSelect with tag NONE, which leaves the data
                ' panel disabled.
                .SelectedNode = .Nodes(0)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AddChildTreeNodes")
        Finally
            chield_node = Nothing
            _childtbl.Dispose()
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Full reload behind the spinner overlay: tree, accounts, templates, stock types and parent
    ''' menus, in that order. It always returns False. The overlay and cursor are restored even if a
    ''' step fails.
    ''' </summary>
    Private Function RefreshData() As Boolean
        RefreshData = False
        Try
            Me.Cursor = Cursors.WaitCursor

            ShowTVRefresh(True)
            AddChildMenus()
            LoadAccounts()
            LoadTemplates()

            LoadStockType()
            LoadExistedMenus()
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
            ShowTVRefresh(False)
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub MenuMastr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
    End Sub

    Private Sub MenuObject_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form by any route releases the table, helper and connection through CloseMe.
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shortcuts act by clicking the matching button, so each shortcut runs exactly the same code
    ''' as a mouse click: F9 Close/Cancel, F5 Refresh, Ctrl+S Save/Update, Ctrl+T Property,
    ''' Ctrl+Delete Delete.
    ''' </summary>
    Private Sub MenuObject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then
            btn_Close.PerformClick()
        End If
        If e.KeyCode = Keys.F5 Then
            btn_refresh.PerformClick()
        End If

        If e.Control And e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.T Then
            btn_property.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.Delete Then
            btn_delete.PerformClick()
        End If
    End Sub
    Private Sub MenuObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The caption doubles as a mode flag. LoadMenuPointData sets it to "&amp;Cancel [F9]" while a
    ''' stored point is being edited, and PrepareForNew sets it back.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        If btn_Close.Text = "&Cancel [F9]" Then
            ' Just cancel all activities not close the entire form
            PrepareForNew()
        Else
            Me.Close()  ' ordered to close the entire form
        End If
    End Sub

    ''' <summary>
    ''' On focus, the account panel shows the account whose id is in the combo's Tag. A Tag of 0
    ''' clears the panel.
    ''' </summary>
    Private Sub cmb_ConnAcount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ConnAcount.Enter
        SetAccountInfo(CInt(Val(sender.tag)), False)
    End Sub
    Private Sub cmb_ref_ac_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ref_ac.Enter
        SetAccountInfo(CInt(Val(sender.tag)), True)
    End Sub

    Private Sub cmb_ConnAcount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_ConnAcount.KeyDown, _
        cmb_ref_ac.KeyDown

        ' Enter moves focus like Tab. F5 inside either account combo reloads only the account
        ' lists, not the whole form.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

        If e.KeyCode = Keys.F5 Then
            ' Refresh Account List
            LoadAccounts()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the account cache and fills both the connecting and the reference account combos
    ''' from it. Each item carries the account id, which the SelectedIndexChanged handler copies
    ''' into the combo's Tag.
    ''' </summary>
    Private Sub LoadAccounts()
        Dim _query As String = ""
        Try
            DTBLE_AC.Reset()
            _query = "SELECT CONCAT(accountmaster.AcName, ' [', accountmaster.accode,']') AS AC_NAME, " & _
                "accountmaster.AcGpName AS AC_GR_NAME,accountmaster.AcGpType AS AC_GRP_TYPE, " & _
                "accountmaster.TrnasID as ID,accountmaster.ACCODE " & _
                "FROM accountmaster " & _
                "WHERE (accountmaster.AcName NOT LIKE '')  ORDER BY AC_GRP_TYPE DESC;"


            ' The cache is replaced by the new query result, so SetAccountInfo always searches the
            ' latest list.
            DTBLE_AC = Services.ExecuteQuery(_query, CONN).Tables(0)
            Application.DoEvents()
            With cmb_ConnAcount
                .BeginUpdate()
                .Items.Clear()
                cmb_ref_ac.BeginUpdate()
                cmb_ref_ac.Items.Clear()
                ' Both combos receive identical items in the same order, one per cached row.
                For Each _dr As DataRow In DTBLE_AC.Rows
                    .Items.Add(New ItemData1(CStr(_dr("AC_NAME")), CInt(_dr("ID")), ""))
                    cmb_ref_ac.Items.Add(New ItemData1(CStr(_dr("AC_NAME")), CInt(_dr("ID")), ""))
                    Application.DoEvents()
                Next
                .EndUpdate()
                cmb_ref_ac.EndUpdate()

                ' Suggest mode over the list items lets typed text be matched against the loaded
                ' names, which the validating handler then checks.
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems

                cmb_ref_ac.AutoCompleteMode = AutoCompleteMode.Suggest
                cmb_ref_ac.AutoCompleteSource = AutoCompleteSource.ListItems


            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccounts")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills the template combo with template names, each item carrying its template id. The id is
    ''' stored in the combo's Tag on selection and drives PreviewEPT.
    ''' </summary>
    Private Sub LoadTemplates()
        Dim _query As String = ""
        Dim _dtble As New DataTable()
        Try
            _query = "SELECT inputdesign_master.TrnasID as EPT_ID," & _
                "inputdesign_master.PadName AS EPT_NAME FROM inputdesign_master order by EPT_NAME;"

            _dtble = Services.ExecuteQuery(_query, CONN).Tables(0)
            Application.DoEvents()
            With cmb_ETemplate
                .BeginUpdate()
                .Items.Clear()
                For Each _dr As DataRow In _dtble.Rows
                    .Items.Add(New ItemData1(CStr(_dr("EPT_NAME")), CInt(_dr("EPT_ID")), ""))
                    Application.DoEvents()
                Next

                .EndUpdate()

                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTemplates")
        Finally
            _dtble.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the parent-menu combo. NONE with id 0 comes first, then every menumaster row, each
    ''' item carrying the row's MenuType as its id. SetParantMenu matches these items by
    ''' description.
    ''' </summary>
    Private Sub LoadExistedMenus()
        Dim _query As String = ""
        Dim _dtble As New DataTable()
        Try
            _query = "select * from menumaster order by MenuType;"

            _dtble = Services.ExecuteQuery(_query, CONN).Tables(0)
            With CMB_PARANT_MNU
                .BeginUpdate()
                .Items.Clear()
                .Items.Add(New ItemData1("NONE", 0, ""))
                For Each _dr As DataRow In _dtble.Rows
                    ' The item id is MenuType, not TrnasID. CMB_PARANT_MNU_SelectedIndexChanged
                    ' copies it to the Tag, and SaveMnuPoint sends it as pmtype.
                    .Items.Add(New ItemData1(CStr(_dr("MenuDesc")), CInt(_dr("MenuType")), ""))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedMenus")
        Finally
            _dtble.Dispose()
        End Try
    End Sub
    '==================================
    ' PREVIEW AND EDIT TEMPLATE DESIGN
    '==================================
    Private Sub PreviewEPT(ByVal mshow As Boolean)
        ' Passing True builds a read-only preview of the template whose id is in
        ' cmb_ETemplate.Tag. Passing False empties the grid. A template with no child rows also
        ' leaves the grid empty and disabled, because it is cleared before the query.
        Dim dt As New DataTable()
        Dim _query As String = ""
        Dim _count As Integer = 0 ' Initial value gor Serial No. column 
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            With flx_ept_pre
                ' The grid is emptied and disabled first, so a failed or empty query never leaves
                ' the previous template showing.
                .Rows.Count = 0
                .Cols.Count = 0
                .Enabled = False

                If mshow = True Then
                    ' Only Val of the Tag is placed into the SQL, so the condition is always a
                    ' number. A Tag of 0 or a blank Tag matches MASTERTRANSID 0.
                    _query = "SELECT * FROM `INPUTDESIGN_CHILD` " & _
                        "WHERE (`INPUTDESIGN_CHILD`.MASTERTRANSID = " & Val(cmb_ETemplate.Tag) & ") " & _
                        "ORDER BY INPUTDESIGN_CHILD.`COLORDER`;"

                    dt = Services.ExecuteQuery(_query, CONN).Tables(0)

                    If dt.Rows.Count > 0 Then
                        pnl_ept_prev.Text = "EPT Preview - " & cmb_ETemplate.Text
                        .Redraw = False
                        ' One fixed header row plus three blank rows show how the entry pad will
                        ' look.
                        .Rows.Count = 4
                        .Rows.Fixed = 1
                        ' One column per template child row plus the fixed Sr.No column. Example:
                        ' 5 child rows give 6 columns, with columns 1 to 5 filled from the rows in
                        ' COLORDER order.
                        .Cols.Count = dt.Rows.Count + 1
                        .Cols.Fixed = 1
                        .Item(0, _count) = "Sr.No"
                        .Cols(_count).Width = 45
                        For Each dr As DataRow In dt.Rows
                            _count = _count + 1
                            .Cols(_count).Width = CInt(Val(dr("ColWidth_Other")))
                            .Item(0, _count) = dr("ColText").ToString.ToUpper
                            ' Non-editable columns are shaded Wheat across rows 1 to 3 and
                            ' editable ones White, so the header row keeps its own style.
                            If dr("Editable").ToString = "0" Then
                                .GetCellRange(1, _count, .Rows.Count - 1, _count).StyleNew.BackColor = Color.Wheat
                            Else
                                .GetCellRange(1, _count, .Rows.Count - 1, _count).StyleNew.BackColor = Color.White

                            End If
                        Next
                        .Redraw = True
                        .Enabled = True
                    End If
                Else
                    .Rows.Count = 0
                    .Cols.Count = 0
                    .Enabled = False
                    pnl_ept_prev.Text = "EPT Preview"
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "PreviewEPT")
        Finally
            dt.Dispose()
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows details of the account with the given id from the cached account table. The label
    ''' reads Reference Account or Connecting Account depending on the flag. An id missing from the
    ''' cache shows Not Found and blanks the fields.
    ''' </summary>
    Private Sub SetAccountInfo(ByVal acid As Integer, ByVal referenceac As Boolean)
        Dim drow As DataRow()
        Try
            Me.Cursor = Cursors.WaitCursor
            If acid = 0 Then
                ' If [Select a Account...] message resides in the combo.
                lblu_ac_details.Text = "Account Info"
                lbl_acName.Text = ""
                lbl_ac_code.Text = ""
                lbl_group.Text = ""
                lbl_ac_grp_type.Text = ""
            Else
                ' The filter is built from an Integer, so it is always a numeric comparison
                ' against the ID column of the cache.
                drow = DTBLE_AC.Select("ID=" & acid)
                If drow.Length > 0 Then
                    lbl_acName.Text = CStr(drow(0)("AC_NAME"))
                    lbl_ac_code.Text = CStr(drow(0)("ACCODE"))
                    lbl_group.Text = CStr(drow(0)("AC_GR_NAME"))
                    lbl_ac_grp_type.Text = CStr(drow(0)("AC_GRP_TYPE"))
                    If referenceac = True Then
                        lblu_ac_details.Text = "Account Info [Reference Account]"
                    Else
                        lblu_ac_details.Text = "Account Info [Connecting Account]"
                    End If
                Else
                    lblu_ac_details.Text = "Account Info [Not Found]"
                    lbl_acName.Text = ""
                    lbl_ac_code.Text = ""
                    lbl_group.Text = ""
                    lbl_ac_grp_type.Text = ""
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountInfo")
        Finally
            drow = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any item's ToString equals the text, ignoring case. The validators use it
    ''' to reject typed text that does not match a listed name exactly.
    ''' </summary>
    Private Function SearchInCombo(ByVal CmbBox As System.Windows.Forms.ComboBox, ByVal SearchString As String) As Boolean
        SearchInCombo = False
        With CmbBox
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).ToString.ToUpper = SearchString.ToUpper Then
                    SearchInCombo = True
                    Exit Function
                Else

                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Walks cmb_ConnAcount by selecting each index in turn until an item's text matches. With no
    ''' match, the last item is left selected.
    ''' </summary>
    Private Sub SearchInCombo(ByVal SearchString As String)
        Dim x As Integer = 0
        With cmb_ConnAcount
            For x = 0 To .Items.Count - 1
                ' Each assignment raises SelectedIndexChanged, which updates the Tag and the
                ' account panel for every item passed over.
                .SelectedIndex = x
                If .Items(x).ToString.ToUpper = SearchString.ToUpper Then
                    Exit Sub
                Else

                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' One handler serves both account combos. It tells them apart by control name and copies the
    ''' chosen item's id into that combo's Tag, which SaveMnuPoint sends as pAcTrnasID or
    ''' pref_account.
    ''' </summary>
    Private Sub cmb_ConnAcount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ConnAcount.SelectedIndexChanged, _
        cmb_ref_ac.SelectedIndexChanged
        ' Name is read late-bound from the sender and compared case-insensitively.
        Dim mysender As String = sender.NAME.ToString

        If mysender.ToUpper = "cmb_ConnAcount".ToUpper Then
            Dim item As ItemData1 = CType(cmb_ConnAcount.Items(cmb_ConnAcount.SelectedIndex), ItemData1)
            cmb_ConnAcount.Tag = item.ItemDataID
            SetAccountInfo(CInt(cmb_ConnAcount.Tag), False)
        Else
            Dim item As ItemData1 = CType(cmb_ref_ac.Items(cmb_ref_ac.SelectedIndex), ItemData1)
            cmb_ref_ac.Tag = item.ItemDataID
            SetAccountInfo(CInt(cmb_ref_ac.Tag), True)
        End If
    End Sub

    ''' <summary>
    ''' A disabled combo always passes. Otherwise, blank text and text that does not exactly match a
    ''' listed account each set an error. btn_Save checks that error before saving.
    ''' </summary>
    Private Sub cmb_ConnAcount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_ConnAcount.Validating
        If cmb_ConnAcount.Enabled = False Then
            ErrProvdr.SetError(cmb_ConnAcount, "")
        Else
            If cmb_ConnAcount.Text.Trim.Length = 0 Then
                ErrProvdr.SetError(cmb_ConnAcount, "Connecting Account should be provided.")
            Else
                If SearchInCombo(cmb_ConnAcount, cmb_ConnAcount.Text) = False Then
                    ErrProvdr.SetError(cmb_ConnAcount, "Referred Connecting Account does not exist." & vbCrLf & "Refer only from the list.")
                Else
                    ErrProvdr.SetError(cmb_ConnAcount, "")
                End If
            End If
        End If
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        '======================================
        ' SAVE / UPDATE A MENU POINT
        '======================================
        txt_menuname_Validating(txt_menuname, Nothing)
        ' All three validators are called directly because Save can be triggered by Ctrl+S without
        ' focus ever leaving the fields. Their error texts are then checked in order: name,
        ' connecting account, template.
        cmb_ConnAcount_Validating(cmb_ConnAcount, Nothing)
        cmb_ETemplate_Validating(cmb_ETemplate, Nothing)
        ' The reference account is optional. Blank text forces its Tag to 0 so a stale id from an
        ' earlier selection is not saved.
        If cmb_ref_ac.Text.Trim.Length = 0 Then
            cmb_ref_ac.Tag = 0
        End If
        ' Only the first failing field is reported and focused, so the user fixes one field at a
        ' time.
        If ErrProvdr.GetError(txt_menuname) <> "" Then
            MessageBox.Show("Menu Point Name could not be validated.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            With txt_menuname
                .Focus()
            End With
        ElseIf ErrProvdr.GetError(cmb_ConnAcount) <> "" Then
            MessageBox.Show("Connecting Account could not be validated.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            With cmb_ConnAcount
                .Focus()
            End With
        ElseIf ErrProvdr.GetError(cmb_ETemplate) <> "" Then
            MessageBox.Show("Entry Pad Template [EPT] could not be validated.", My.Application.Info.Title, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Warning)
            With cmb_ETemplate
                .Focus()
            End With
        Else
            ' The Save caption set by PrepareForNew selects the insert path, and any other caption
            ' selects the update path. The caption strings must stay identical to the ones
            ' assigned elsewhere.
            If btn_Save.Text = "&Save [Ctrl+S]" Then
                ' Save
                If SaveMnuPoint() = True Then
                    MessageBox.Show("Menu Point has been saved successfully.", My.Application.Info.Title, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ShowTVRefresh(True)
                    AddChildMenus()
                    PrepareForNew()
                    ShowTVRefresh(False)
                Else
                    ' When SaveMnuPoint reports failure, the error has already been shown by
                    ' Exceptions and the whole form is closed.
                    Me.Close()
                End If
            Else
                ' Update
                If Services.RemoveMenuPoint(CInt(txt_menuname.Tag), True, CONN) = True Then
                    ' Runs only after RemoveMenuPoint succeeds. The point is then re-inserted with
                    ' its original TrnasID, so an update is a delete followed by an insert.
                    If SaveMnuPoint(CInt(txt_menuname.Tag)) = True Then
                        MessageBox.Show("Menu Point has been updated successfully.", My.Application.Info.Title, _
                                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' The update branch does not rebuild the tree, so node captions and counts
                        ' stay as they were until the next refresh or save.
                        ShowTVRefresh(True)

                        PrepareForNew()
                        ShowTVRefresh(False)
                    Else
                        Me.Close()
                    End If
                Else
                    MessageBox.Show("Could not Update Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds and runs the Insert_MnuMaster call. PointID 0 means a new point, which gets a fresh
    ''' id from GetMaxNo and a generated MenuType. A non-zero PointID re-inserts that id and usually
    ''' keeps the stored MenuType. Returns True only when the call completes.
    ''' </summary>
    Private Function SaveMnuPoint(Optional ByVal PointID As Integer = 0) As Boolean
        SaveMnuPoint = False
        Dim _mtype As Integer = 0
        Dim _mcode As String = ""
        ' Base numbers passed to GenerateMenuType for the Purchase Order, Sale Order and Packing
        ' Slip heads, instead of the usual head position plus one.
        Dim h_inv_outward As Integer = 1000 '  FOR NEW INVENTORY MENU POINT HEAD
        Dim h_inv_inward As Integer = 2000 '  FOR NEW INVENTORY MENU POINT HEAD
        Dim h_inv_adjmt As Integer = 20000 '  FOR NEW INVENTORY CHALLAN TYPE (STOCK ADJUSTMENT/TRANSFERENCE) MENU POINT HEAD

        ' The header id is the head position stored in the selected node's ToolTipText by
        ' AddChildTreeNodes. It is read before the Try, so a selected node is required.
        Dim _HEADERID As Integer = CInt(Val(trview.SelectedNode.ToolTipText))
        Try
            ' Parameter names must match the stored procedure's parameters. They are added by
            ' name, so their order does not matter.
            Using _cmd As New MySqlCommand("Insert_MnuMaster", CONN)
                _cmd.CommandType = CommandType.StoredProcedure
                Select Case trview.SelectedNode.Tag.ToString.ToUpper
                    Case "TRANS"

                        If PointID = 0 Then
                            ' New Menu Point
                            _cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("menumaster", "TrnasID", "", CONN))

                            ' New transaction points get their MenuType from a base value.
                            ' Example: Purchase Order (head 9) uses 1000, and Payments (head 2)
                            ' uses 2 + 1 = 3. The helper derives the actual MenuType from that
                            ' base.
                            Select Case _HEADERID
                                Case 9
                                    _mtype = Services.GenerateMenuType(h_inv_outward, RaldaDor.Services.Fetch.MenuForEnum.Transactions, CONN)
                                Case 10
                                    _mtype = Services.GenerateMenuType(h_inv_inward, RaldaDor.Services.Fetch.MenuForEnum.Transactions, CONN)
                                Case 11
                                    _mtype = Services.GenerateMenuType(h_inv_adjmt, RaldaDor.Services.Fetch.MenuForEnum.Transactions, CONN)
                                Case Else
                                    _mtype = Services.GenerateMenuType(_HEADERID + 1, RaldaDor.Services.Fetch.MenuForEnum.Transactions, CONN)
                            End Select
                        Else
                            ' Old Menu Point
                            _cmd.Parameters.AddWithValue("pTrnasID", PointID)
                            ' An existing transaction point keeps the MenuType loaded into
                            ' pnl_menupdata.Tag, so editing never renumbers it.
                            If _HEADERID + 1 = Integer.Parse(Mid(pnl_menupdata.Tag.ToString, 1, 1)) Then
                                _mtype = CInt(pnl_menupdata.Tag)
                            Else

                                _mtype = CInt(pnl_menupdata.Tag)

                            End If

                        End If
                    Case "INV1"

                        ' Inventory points build their base from the head position followed by the
                        ' chosen transaction-type index plus one, with the values 10 and 11
                        ' treated separately.
                        Select Case _HEADERID
                            ' Header id 10 builds its base from "1000". Example: SelectedIndex 1
                            ' gives "10002", so 10002 is passed to GenerateMenuType.
                            Case 10

                                ' Inward
                                _mcode = "1000" & CStr(cmb_TranType.SelectedIndex + 1) ' To overcome [+1] value of index.
                                If PointID = 0 Then

                                    ' NEW MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("menumaster", "TrnasID", "", CONN))

                                    _mtype = Services.GenerateMenuType(CInt(_mcode), RaldaDor.Services.Fetch.MenuForEnum.Inventories, CONN)
                                Else
                                    ' OLD MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", PointID)
                                    ' Takes the last two characters of the stored MenuType and
                                    ' compares them with the chosen index plus one. Example: a
                                    ' stored value of 10003 gives "03", which is 3, so choosing
                                    ' index 2 keeps 10003, while any other choice generates a new
                                    ' MenuType.
                                    If cmb_TranType.SelectedIndex + 1 = Integer.Parse(Mid(cmb_TranType.Tag.ToString, cmb_TranType.Tag.ToString.Length - 1, 3)) Then
                                        _mtype = CInt(cmb_TranType.Tag)
                                    Else
                                        _mtype = Services.GenerateMenuType(CInt(_mcode), RaldaDor.Services.Fetch.MenuForEnum.Inventories, CONN)
                                    End If
                                End If

                            ' Header id 11 works the same way with the prefix "2000". Example:
                            ' SelectedIndex 0 gives 20001.
                            Case 11

                                ' Outward
                                _mcode = "2000" & CStr(cmb_TranType.SelectedIndex + 1)
                                If PointID = 0 Then

                                    ' NEW MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("menumaster", "TrnasID", "", CONN))

                                    _mtype = Services.GenerateMenuType(CInt(_mcode), RaldaDor.Services.Fetch.MenuForEnum.Inventories, CONN)
                                Else
                                    ' OLD MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", PointID)
                                    If cmb_TranType.SelectedIndex + 1 = Integer.Parse(Mid(cmb_TranType.Tag.ToString, cmb_TranType.Tag.ToString.Length - 1, 3)) Then
                                        _mtype = CInt(cmb_TranType.Tag)
                                    Else
                                        _mtype = Services.GenerateMenuType(CInt(_mcode), RaldaDor.Services.Fetch.MenuForEnum.Inventories, CONN)
                                    End If
                                End If

                            ' Other heads join the head position plus one with the index plus one
                            ' as text. Example: head 6 with index 0 gives "71", so the base is 71.
                            Case Else

                                ' OTHER MENU POINT

                                _mcode = CStr(_HEADERID + 1) & CStr(cmb_TranType.SelectedIndex + 1)

                                If PointID = 0 Then

                                    ' NEW MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("menumaster", "TrnasID", "", CONN))

                                    _mtype = Services.GenerateMenuType(CInt(_mcode), RaldaDor.Services.Fetch.MenuForEnum.Inventories, CONN)
                                Else
                                    ' OLD MENU POINT
                                    _cmd.Parameters.AddWithValue("pTrnasID", PointID)

                                    ' For these heads an edited point always keeps its stored
                                    ' MenuType, whatever transaction type is chosen now.
                                    _mtype = CInt(cmb_TranType.Tag)

                                End If

                        End Select

                End Select

                ' The entry-type index is stored as text. Flags are sent as "1" or "0" strings,
                ' and LoadMenuPointData reads them back the same way.
                _cmd.Parameters.AddWithValue("pshortentry", cmb_entry_typs.SelectedIndex.ToString)
                _cmd.Parameters.AddWithValue("pdesignwise", IIf(chkbx_design.Checked, "1", "0"))
                ' The name is cut to its first 40 characters and upper-cased, so "Cash Sales" is
                ' stored as "CASH SALES".
                _cmd.Parameters.AddWithValue("pMenuDesc", Mid(txt_menuname.Text, 1, 40).ToUpper)
                _cmd.Parameters.AddWithValue("pMenuType", _mtype)
                _cmd.Parameters.AddWithValue("pAcTrnasID", Val(cmb_ConnAcount.Tag))
                _cmd.Parameters.AddWithValue("pCompanyID", COMPANY_ID)
                _cmd.Parameters.AddWithValue("pShowAsMenu", "1")
                _cmd.Parameters.AddWithValue("pTemplateID", Val(cmb_ETemplate.Tag))
                _cmd.Parameters.AddWithValue("pmenu_for", IIf(trview.SelectedNode.Tag.ToString.ToUpper = "TRANS", "T", "I"))
                _cmd.Parameters.AddWithValue("ptultip", txt_tooltip.Text.ToUpper)
                _cmd.Parameters.AddWithValue("pref_account", Val(cmb_ref_ac.Tag))
                _cmd.Parameters.AddWithValue("ptaka_wise", IIf(chkbx_takawise.Checked, "1", "0"))
                ' The head's Name, not its captioned Text, is saved as ParantMenu. This keeps it
                ' equal to the plain head name that AddChildTreeNodes queries by.
                _cmd.Parameters.AddWithValue("pParantMenu", trview.SelectedNode.Parent.Name)
                _cmd.Parameters.AddWithValue("ptrans_type", cmb_TranType.Text.ToUpper)
                _cmd.Parameters.AddWithValue("pout_after_purch", IIf(chkbx_drOutPurh.Checked, "1", "0"))
                _cmd.Parameters.AddWithValue("pstktypes", Val(cmbStkType.Tag))
                _cmd.Parameters.AddWithValue("pmtype", Val(CMB_PARANT_MNU.Tag))


                ' pewaygen is added only when one of the two radios is checked. If neither is
                ' checked the parameter is not added.
                If RB_EWAY_DISBLE.Checked Then
                    _cmd.Parameters.AddWithValue("pewaygen", "0")
                End If

                If RB_EWAY_ALL.Checked Then
                    _cmd.Parameters.AddWithValue("pewaygen", "1")
                End If


                _cmd.Parameters.AddWithValue("psw_gstr1", IIf(CHK_SHW_GSTR1.Checked, "1", "0"))
                _cmd.Parameters.AddWithValue("pcatlgorder", IIf(CHK_CTLOG.Checked, "1", "0"))

                _cmd.Parameters.AddWithValue("pchkacp", IIf(chkAcPeriod.Checked, "1", "0"))

                ' SaveMnuPoint only becomes True after this call returns, so any exception leaves
                ' it False for btn_Save to act on.
                _cmd.ExecuteNonQuery()
                SaveMnuPoint = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveMnuPoint")
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Loads one stored point into the editor and switches the form into update mode. The rows come
    ''' from the Services helper and each one overwrites the fields, so with several rows the last
    ''' one wins.
    ''' </summary>
    Private Sub LoadMenuPointData(ByVal menuid As Integer)
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            dt = Services.GetMenuPointData(menuid, CONN).Tables(0)
            For Each dr As DataRow In dt.Rows

                ' The point's id goes into the menu-name Tag. Update, delete and the
                ' duplicate-name check all read it from there.
                txt_menuname.Tag = dr("TrnasID")
                txt_menuname.Text = CStr(dr("MenuDesc"))

                ' FOR PARANT MENU'S TRANSACTION TYPE
                pnl_menupdata.Tag = dr("MenuType")
                ' FOR IT'S OWN TRANSACTION TYPE
                cmb_TranType.Tag = dr("MenuType")

                ' IIf evaluates both of its arguments, so the null test only chooses the result
                ' here; it does not stop dr("tultip") being read.
                txt_tooltip.Text = CStr(IIf(IsDBNull(dr("tultip")), "", dr("tultip")))

                ' Selects the stock type by exact name. A name not in the list gives index -1 and
                ' clears the selection.
                cmbStkType.SelectedIndex = cmbStkType.FindStringExact(CStr(dr("stktypes")))

                ' Which account and template fields are filled depends on the selected node's
                ' caption. The Journals and Payments/Receipts branches blank the fields those
                ' heads do not use.
                Select Case trview.SelectedNode.Text.ToUpper
                    Case "JOURNALS"
                        cmb_ConnAcount.Text = ""
                        cmb_ConnAcount.Tag = 0
                        cmb_ETemplate.Text = ""
                        cmb_ETemplate.Tag = 0
                        cmb_ref_ac.Text = ""
                        cmb_ref_ac.Tag = 0
                    Case "PAYMENTS", "RECEIPTS"
                        cmb_ConnAcount.Text = CStr(IIf(IsDBNull(dr("conac")), "", dr("conac")))
                        cmb_ConnAcount.Tag = IIf(IsDBNull(dr("conacid")), 0, dr("conacid"))
                        cmb_ETemplate.Text = ""
                        cmb_ETemplate.Tag = 0
                        cmb_ref_ac.Text = ""
                        cmb_ref_ac.Tag = 0
                    Case Else
                        cmb_ConnAcount.Text = CStr(IIf(IsDBNull(dr("conac")), "", dr("conac")))
                        cmb_ConnAcount.Tag = IIf(IsDBNull(dr("conacid")), 0, dr("conacid"))
                        cmb_ETemplate.Text = CStr(IIf(IsDBNull(dr("PadName")), "", dr("PadName")))
                        cmb_ETemplate.Tag = IIf(IsDBNull(dr("TemplateID")), "", dr("TemplateID"))
                        cmb_ref_ac.Text = CStr(IIf(IsDBNull(dr("refac")), "", dr("refac")))
                        cmb_ref_ac.Tag = IIf(IsDBNull(dr("refacid")), 0, dr("refacid"))
                End Select
                ' The stored transaction type replaces the default that SetTransType chose from
                ' the head just before.
                cmb_TranType.Text = CStr(dr("trans_type"))
                ' Stored flags are compared with the string "1". Any other value, including "0",
                ' leaves the box unchecked.
                If dr("taka_wise") = "1" Then
                    chkbx_takawise.Checked = True
                Else
                    chkbx_takawise.Checked = False
                End If
                If dr("out_after_purch") = "1" Then
                    chkbx_drOutPurh.Checked = True
                Else
                    chkbx_drOutPurh.Checked = False
                End If
                cmb_entry_typs.SelectedIndex = CInt(Val(dr("shortentry")))

                If dr("designwise") = "1" Then
                    chkbx_design.Checked = True
                Else
                    chkbx_design.Checked = False
                End If

                ' Only the values 0 and 1 select a radio. Any other value leaves both radios as
                ' they were.
                Select Case Val(dr("ewaygen"))
                    Case 0
                        RB_EWAY_DISBLE.Checked = True
                    Case 1
                        RB_EWAY_ALL.Checked = True


                End Select

                CHK_SHW_GSTR1.Checked = (Val(dr("sw_gstr1")) = 1)
                CHK_CTLOG.Checked = (Val(dr("catlgorder")) = 1)
                chkAcPeriod.Checked = (Val(dr("chkacp")) = 1)
                ' The stored parent MenuType selects the matching entry in the parent-menu combo,
                ' or NONE for 0.
                SetParantMenu(CInt(Val(dr("mtype"))))
                ' These captions are the mode flags read by btn_Save_Click and btn_Close_Click.
                btn_Close.Text = "&Cancel [F9]"
                btn_Save.Text = "&Update [Ctrl+S]"
                pnl_menupdata.Text = "Edit Menu Point Data of " & trview.SelectedNode.Text
                btn_delete.Enabled = True
                btn_property.Enabled = True

                ' The preview is rebuilt for the template id just placed in the Tag.
                PreviewEPT(True)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadMenuPointData")
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Selects the parent-menu combo entry for a MenuType. 0 selects NONE. Any other value is
    ''' looked up in menumaster and matched by description. When no row has that MenuType, reading
    ''' Rows(0) fails and the error goes to Exceptions, leaving the selection unchanged.
    ''' </summary>
    Private Sub SetParantMenu(ByVal menuType As Integer)
        'fetch the parant menu's name
        Dim QrySearch As String = "'" ' a single quote used.
        Dim _Dta As New DataTable
        Try
            With CMB_PARANT_MNU
                ' Index 0 is the NONE entry that LoadExistedMenus always adds first.
                If menuType = 0 Then
                    ' When the parant menu is NONE, i.e IN CASE OF HEAD MENU
                    CMB_PARANT_MNU.SelectedIndex = 0

                Else
                    QrySearch = "select * from menumaster where (MenuType=" & menuType & ");"
                    _Dta = Services.ExecuteQuery(QrySearch, CONN).Tables(0)
                    For i As Integer = 0 To .Items.Count - 1
                        ' Matching is by upper-cased description, so when two menus share a
                        ' description the first one in the combo wins.
                        If .Items(i).ToString.ToUpper = _Dta.Rows(0)("MenuDesc").ToString.ToUpper Then
                            CMB_PARANT_MNU.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetParantMenu")
        Finally
            _Dta.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Enter moves focus to the next control, like Tab.
    ''' </summary>
    Private Sub cmb_ETemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_ETemplate.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the connecting-account validator. The only difference is that the length test
    ''' is done on untrimmed text, so text made only of spaces passes it and then fails the list
    ''' lookup instead.
    ''' </summary>
    Private Sub cmb_ETemplate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_ETemplate.Validating
        If cmb_ETemplate.Enabled = False Then
            ErrProvdr.SetError(cmb_ETemplate, "")
        Else
            If cmb_ETemplate.Text.Length = 0 Then
                ErrProvdr.SetError(cmb_ETemplate, "Entry Pad Template should be provided.")
            Else
                If SearchInCombo(cmb_ETemplate, cmb_ETemplate.Text) = False Then
                    ErrProvdr.SetError(cmb_ETemplate, "Referred Template does not exist." & vbCrLf & "Refer only from the listed Templates.")
                Else
                    ErrProvdr.SetError(cmb_ETemplate, "")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Stores the chosen template id and rebuilds the preview immediately, so the grid follows the
    ''' selection.
    ''' </summary>
    Private Sub cmb_ETemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ETemplate.SelectedIndexChanged
        Dim item As ItemData1 = CType(cmb_ETemplate.Items(cmb_ETemplate.SelectedIndex), ItemData1)
        cmb_ETemplate.Tag = item.ItemDataID
        PreviewEPT(True)
    End Sub

    '========================================================
    ' PREPARE FOR ADD NEW MENU POINTS UNDER SELECTED MENU HEAD
    '========================================================
    Private Sub PrepareForNew()
        ' Puts the editor back into insert mode: Save and Close captions, zero Tags, blank fields,
        ' no errors, and Delete and Property disabled. Focus returns to the tree. Checkboxes other
        ' than GSTR1 and account period are left for EnableDisableItems to reset.
        btn_Save.Text = "&Save [Ctrl+S]"
        btn_Close.Text = "&Close [F9]"
        pnl_menupdata.Text = "Menu Point Data"
        txt_menuname.Tag = 0
        txt_menuname.Text = ""
        cmb_ConnAcount.Tag = 0
        cmb_ConnAcount.Text = ""
        cmb_ref_ac.Tag = 0
        cmb_ref_ac.Text = ""
        cmb_ETemplate.Tag = 0
        cmb_ETemplate.Text = ""
        lbl_ac_code.Text = ""
        lbl_acName.Text = ""
        lbl_group.Text = ""
        lbl_ac_grp_type.Text = ""
        lblu_ac_details.Text = "Account Info"
        ' Clears the preview grid and its panel caption.
        PreviewEPT(False)
        txt_tooltip.Clear()
        ErrProvdr.SetError(cmb_ConnAcount, "")
        ErrProvdr.SetError(cmb_ETemplate, "")
        ErrProvdr.SetError(txt_menuname, "")
        btn_delete.Enabled = False
        btn_property.Enabled = False
        ' A new point starts with GSTR1 unchecked and the account-period check on.
        CHK_SHW_GSTR1.Checked = False
        chkAcPeriod.Checked = True
        trview.Select()

    End Sub

    Private Sub txt_tooltip_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_tooltip.Enter
        txt_tooltip.SelectAll()
    End Sub
    Private Sub txt_tooltip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_tooltip.KeyPress
        ' Key code 13 is Enter, which is turned into Tab to move through the fields.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' One handler moves focus forward on Enter for all three combos.
    ''' </summary>
    Private Sub cmb_TranType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_TranType.KeyPress, cmbStkType.KeyPress, cmb_entry_typs.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub chkbx_takawise_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkbx_takawise.KeyPress, chkbx_design.KeyPress, chkAcPeriod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Marks the focused button in red. ChangeBtnColorOnLeave restores black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally

        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' All five action buttons share the focus colour handlers.
    ''' </summary>
    Private Sub btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Enter, btn_Close.Enter, btn_refresh.Enter, btn_property.Enter, btn_delete.Enter
        ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub
    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Leave, btn_Save.Leave, btn_refresh.Leave, btn_property.Leave, btn_delete.Leave
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub

    Private Sub chkbx_drOutPurh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkbx_drOutPurh.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Reloads the tree and every lookup list behind the spinner overlay.
    ''' </summary>
    Private Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        RefreshData()
    End Sub
    ''' <summary>
    ''' Every resize re-runs the layout, so the button row stays anchored to the bottom-right
    ''' corner.
    ''' </summary>
    Private Sub MenuMastr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrl()
    End Sub
    ''' <summary>
    ''' Central dispatcher for the editor. It always resets to insert mode first and then routes on
    ''' the node's tag. Example: the Sales head itself has tag TRANS but a non-numeric Name, so the
    ''' panel is disabled. Its [ADD NEW] child (Name "-1") opens a blank editor, and a child named
    ''' "57" loads point 57.
    ''' </summary>
    Private Sub trview_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trview.AfterSelect
        PrepareForNew()
        pnl_menupdata.Text = "Menu Point Data"

        ' NONE marks the two roots. They have no editor, so the panel and Save are switched off.
        Select Case e.Node.Tag.ToString.ToUpper
            Case "NONE" ' IF SELECTED IT'S PARENT NODE [Transactions OR Inventory]
                ' ----------------------------------------------
                ' CLOSE CHILD MENU POINT DATA ENTRY FRAME
                ' ----------------------------------------------
                pnl_menupdata.Enabled = False
                btn_Save.Enabled = False
                Exit Sub
            Case "TRANS" ' IF SELECTED A TRANSACTION CHILD
                ' The parent's Name is the plain head name, without the item count that
                ' AddChildTreeNodes appends to its Text.
                EnableDisableItems(e.Node.Parent.Name)
                ' ---------------------
                ' SET ACTUAL TRANS_TYPE
                ' ---------------------
                SetTransType(e.Node.Parent.Name)
                ' Only nodes created by AddChildTreeNodes have numeric Names, either a TrnasID or
                ' -1.
                If IsNumeric(e.Node.Name) Then
                    ' A negative Name is the [ADD NEW] node, which keeps the blank editor that
                    ' PrepareForNew set up.
                    If Val(e.Node.Name) < 0 Then
                        ' ------------------------------
                        ' PREPARE FOR NEW MENU POINT
                        ' ------------------------------
                        pnl_menupdata.Text = "New Menu Point Data of " & e.Node.Parent.Name

                    Else
                        LoadMenuPointData(CInt(Val(e.Node.Name)))
                    End If
                    pnl_menupdata.Enabled = True
                    btn_Save.Enabled = True
                Else
                    pnl_menupdata.Enabled = False
                    btn_Save.Enabled = False
                End If
            ' Same routing as TRANS. The difference between the two tags comes later, in
            ' SaveMnuPoint.
            Case "INV1" ' IF SELECTED AN INVENTORY CHILD
                EnableDisableItems(e.Node.Parent.Name)
                ' ---------------------
                ' SET ACTUAL TRANS_TYPE
                ' ---------------------
                SetTransType(e.Node.Parent.Name)
                If IsNumeric(e.Node.Name) Then
                    If Val(e.Node.Name) < 0 Then
                        ' ------------------------------
                        ' PREPARE FOR NEW MENU POINT
                        ' ------------------------------
                        pnl_menupdata.Text = "New Menu Point Data of " & e.Node.Parent.Name

                    Else

                        ' -------------------------------
                        ' LOAD AN EXIXTED MENU POINT DATA
                        ' -------------------------------
                        LoadMenuPointData(CInt(Val(e.Node.Name)))
                    End If

                    pnl_menupdata.Enabled = True
                    btn_Save.Enabled = True
                Else
                    pnl_menupdata.Enabled = False
                    btn_Save.Enabled = False
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Chooses a default transaction type from the head name, before any stored value is loaded.
    ''' The heads listed below give Inward, and every other name, including a root key, gives
    ''' Outward.
    ''' </summary>
    Private Sub SetTransType(ByVal pmenuname As String)
        Try
            Select Case pmenuname.Trim.ToUpper
                ' The names are compared trimmed and upper-cased, so they must be written in upper
                ' case here.
                Case "PURCHASES", "SALE RETURNS", "RECEIPTS", "DEBIT NOTE", "PURCHASE ORDER", "PACKING SLIP", "PURCHASE", "MILL INWARD", "HANDWORK INWARD", "INWARD", "CONSUMPTION"
                    'Inward
                    cmb_TranType.Text = "Inward"
                Case Else

                    'Outward
                    cmb_TranType.Text = "Outward"
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "SetTransType")
        End Try
    End Sub

    '=========================================================
    ' ENABLE DISABLE OPTIONS ACCORDING TO THE SELECTED MENU
    '=========================================================
    Private Sub EnableDisableItems(ByVal menuname As String)
        ' Resets every optional control to disabled and unchecked, leaves the account and template
        ' combos enabled, and then enables only what the named head uses.
        Try
            cmb_entry_typs.Enabled = False
            chkbx_design.Enabled = False
            chkbx_design.Checked = False

            chkbx_takawise.Enabled = False
            chkbx_takawise.Checked = False

            chkbx_drOutPurh.Enabled = False
            chkbx_drOutPurh.Checked = False

            cmb_ConnAcount.Enabled = True
            cmb_ETemplate.Enabled = True
            cmb_ref_ac.Enabled = True

            RB_EWAY_DISBLE.Enabled = False
            RB_EWAY_ALL.Enabled = False
            CHK_SHW_GSTR1.Enabled = False
            CHK_SHW_GSTR1.Checked = False

            CHK_CTLOG.Enabled = False
            CHK_CTLOG.Checked = False


            ' Names not listed here, including root keys such as KEY_TR, fall to the last branch.
            Select Case menuname.ToUpper
                Case "PURCHASES"
                    cmb_entry_typs.Enabled = True
                Case "PURCHASE RETURNS"
                    cmb_entry_typs.Enabled = True
                    chkbx_takawise.Enabled = True
                Case "SALES"
                    cmb_entry_typs.Enabled = True
                    chkbx_design.Enabled = True

                    RB_EWAY_DISBLE.Enabled = True
                    RB_EWAY_ALL.Enabled = True


                Case "SALE RETURNS"
                    cmb_entry_typs.Enabled = True
                    chkbx_design.Enabled = True
                Case "PACKING SLIP"
                    cmb_entry_typs.Enabled = True
                    chkbx_design.Enabled = True
                Case "SALE CHALLAN"
                    cmb_entry_typs.Enabled = True
                    chkbx_takawise.Enabled = True
                    chkbx_design.Enabled = True
                Case "SALE ORDER"
                    cmb_entry_typs.Enabled = True
                    chkbx_takawise.Enabled = True
                    chkbx_design.Enabled = True
                    CHK_CTLOG.Enabled = True

                ' Payments and Receipts use only a connecting account. The template and reference
                ' account are blanked with Tag 0, so their validators skip them and 0 is saved.
                Case "PAYMENTS", "RECEIPTS"
                    cmb_entry_typs.Enabled = True
                    cmb_ETemplate.Enabled = False
                    cmb_ETemplate.Text = ""
                    cmb_ETemplate.Tag = 0
                    cmb_ref_ac.Enabled = False
                    cmb_ref_ac.Text = ""
                    cmb_ref_ac.Tag = 0
                ' Journals use no account or template. All three combos are disabled and zeroed,
                ' so their validation always passes.
                Case "JOURNALS"
                    cmb_ConnAcount.Enabled = False
                    cmb_ConnAcount.Text = ""
                    cmb_ConnAcount.Tag = 0
                    cmb_ETemplate.Enabled = False
                    cmb_ETemplate.Text = ""
                    cmb_ETemplate.Tag = 0
                    cmb_ref_ac.Enabled = False
                    cmb_ref_ac.Text = ""
                    cmb_ref_ac.Tag = 0

                Case "PURCHASE"
                    chkbx_drOutPurh.Enabled = True
                    chkbx_takawise.Enabled = True
                    ' ENABLE SOME OTHER OPTIONS [taka-wise....]
                Case "CREDIT NOTE", "DEBIT NOTE"
                    CHK_SHW_GSTR1.Enabled = True

                Case "PRODUCTION"
                    cmb_entry_typs.Enabled = True
                ' This is the only place in this method that enables cmb_TranType. It is not
                ' disabled anywhere in this method.
                Case Else

                    cmb_TranType.Enabled = True
                    chkbx_takawise.Enabled = True
                    chkbx_design.Enabled = True
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "EnableDisableItems")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the property form for the current point's MenuType, taken from pnl_menupdata.Tag, on
    ''' the same database and company.
    ''' </summary>
    Private Sub btn_property_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_property.Click
        '================================================================
        '   OPEN INPUTDESIGN WITH SELECTED TRANSACTIONS MENU POINT HEAD
        '================================================================
        Me.Cursor = Cursors.WaitCursor
        Dim frmproperty As New XtraMenuProperty(Services.GetConnectedDatabaseName)
        frmproperty.XShow(Me.MdiParent, CInt(pnl_menupdata.Tag), COMPANY_ID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes the point whose id is in the menu-name Tag after a Yes/No confirmation. No is the
    ''' default button.
    ''' </summary>
    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        '================================================================
        '   DELETE A MENU POINT
        '================================================================
        Dim REPLY As System.Windows.Forms.DialogResult = MessageBox.Show("Are you sure you want to remove this Menu Point?", _
                                My.Application.Info.Title & " - Confirm Delete", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If REPLY = Windows.Forms.DialogResult.Yes Then
            ' The False flag separates a plain delete from the remove step of an update, which
            ' passes True.
            If Services.RemoveMenuPoint(CInt(txt_menuname.Tag), False, CONN) = True Then
                MessageBox.Show("Menu Point has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ShowTVRefresh(True)
                PrepareForNew()
                Application.DoEvents()
                ' The tree is rebuilt after a delete, so the removed node disappears and the
                ' head's count drops.
                AddChildMenus()
                ShowTVRefresh(False)
            Else
                PrepareForNew()
            End If
        Else
            btn_delete.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on any node below a root sends focus to the menu-name box to start entry.
    ''' </summary>
    Private Sub trview_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles trview.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If trview.SelectedNode.Tag <> "NONE" Then
                txt_menuname.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 1 is refused when the selected node's caption is Purchase Returns or Sale Returns. The
    ''' index is set back to 0, which raises this handler again with a harmless 0.
    ''' </summary>
    Private Sub cmb_entry_typs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_entry_typs.SelectedIndexChanged
        Select Case cmb_entry_typs.SelectedIndex
            Case 1
                If trview.SelectedNode.Text.ToUpper = "PURCHASE RETURNS" Or trview.SelectedNode.Text.ToUpper = "SALE RETURNS" Then
                    MessageBox.Show("In Purchase Retrun Menu or Sale Retrun Menu, this option [" & cmb_entry_typs.Text.Trim & "] will not make any effect." & vbCrLf & _
                                   "So, change it to Default or Account Only option.", My.Application.Info.Title, _
                                     MessageBoxButtons.OK, MessageBoxIcon.Information)

                    cmb_entry_typs.SelectedIndex = 0
                End If
        End Select
    End Sub

    Private Sub txt_menuname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_menuname.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' A name must be non-blank and unique among points with the same menu_for letter and the same
    ''' parent head. The point's own id is excluded, so re-saving an edited point under its current
    ''' name passes. A new point has id 0, so it is checked against every row.
    ''' </summary>
    Private Sub txt_menuname_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_menuname.Validating
        If txt_menuname.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_menuname, "Menu Name should be Provided")
        Else
            ' The typed name is escaped with MySqlHelper before it goes into the SQL text, so
            ' quotes in a name do not break the query.
            If Services.EntryExist("menumaster", "MenuDesc='" & MySqlHelper.EscapeString(txt_menuname.Text) & "' AND menu_for='" _
                                   & IIf(trview.SelectedNode.Tag.ToString.ToUpper = "TRANS", "T", "I") & "' AND ParantMenu='" & trview.SelectedNode.Parent.Name & "' AND TrnasID <> " & Val(txt_menuname.Tag), Nothing, False) > 0 Then
                ErrProvdr.SetError(txt_menuname, "Ambiguous Menu Point reference has detected." & vbCrLf & _
                                   "A Menu Point with this name already exist.")
            Else
                ErrProvdr.SetError(txt_menuname, "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the stock-type combo: NONE with 0 first, then one item per stktype row in name order.
    ''' </summary>
    Private Sub LoadStockType()

        Dim _query As String = "select * from stktype order by stktypes;"
        Dim _dtble As New DataTable()
        Try

            Using _da As New MySqlDataAdapter(_query, CONN)
                _da.Fill(_dtble)
            End Using


            With cmbStkType
                .BeginUpdate()
                .Items.Clear()
                ' NONE lets a point be saved with no stock type, in which case Val of the Tag
                ' gives 0.
                .Items.Add(New ItemData2("NONE", 0))
                If _dtble.Rows.Count > 0 Then
                    For Each _dr As DataRow In _dtble.Rows
                        .Items.Add(New ItemData2(CStr(_dr("stktypes")), CInt(_dr("TrnasID"))))
                    Next
                End If
                .EndUpdate()

                ' Selecting index 0 raises SelectedIndexChanged, which sets the Tag to NONE's
                ' value and disables the edit button.
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadStockType")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected item's b value into the Tag that SaveMnuPoint sends as pstktypes. A
    ''' value of 0 disables stock-type editing.
    ''' </summary>
    Private Sub cmbStkType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStkType.SelectedIndexChanged
        Dim StkType As ItemData2 = CType(cmbStkType.Items(cmbStkType.SelectedIndex), ItemData2)
        cmbStkType.Tag = StkType.b

        If Val(cmbStkType.Tag) = 0 Then
            btnStkEdit.Enabled = False
        Else
            btnStkEdit.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Opens the stock-type dialog in add mode, with id 0 and blank text. A non-empty returned name
    ''' reloads the list and selects that name.
    ''' </summary>
    Private Sub btnStkAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStkAdd.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ret_stk As String = ""
        Dim leftco_ord As Integer = pnl_menupdata.Left + cmbStkType.Left
        ' The dialog is placed under the stock-type combo, using panel plus control offsets and an
        ' extra 105 px drop.
        Dim topco_ord As Integer = pnl_menupdata.Top + cmbStkType.Top + cmbStkType.Height + 105

        Dim XtraStkType As New xtraStkType()


        ret_stk = XtraStkType.xShow(Me.MdiParent, leftco_ord, _
                                    topco_ord, CONN, 0, "", Services, CInt(Val(pnl_menupdata.Tag)))
        If ret_stk.Trim.Length > 0 Then
            LoadStockType()
            cmbStkType.SelectedIndex = cmbStkType.FindStringExact(ret_stk)
        End If


        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the same dialog for the selected stock type. A non-empty result reloads the list
    ''' before the selection is restored.
    ''' </summary>
    Private Sub btnStkEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStkEdit.Click

        Me.Cursor = Cursors.WaitCursor
        Dim ret_stk As String = ""

        Dim leftco_ord As Integer = pnl_menupdata.Left + cmbStkType.Left
        Dim topco_ord As Integer = pnl_menupdata.Top + cmbStkType.Top + cmbStkType.Height + 105

        Dim XtraStkType As New xtraStkType()


        ret_stk = XtraStkType.xShow(Me.MdiParent, leftco_ord, _
                                     topco_ord, CONN, CInt(Val(cmbStkType.Tag)), cmbStkType.Text, Services, CInt(Val(pnl_menupdata.Tag)))
        If ret_stk.Trim.Length > 0 Then
            LoadStockType()
            ' A return value of "@" is the dialog's deleted signal. The combo falls back to NONE
            ' instead of looking up a name.
            If ret_stk = "@" Then

                ' An item has been deleted, so re-set the combo box
                cmbStkType.SelectedIndex = cmbStkType.FindStringExact("NONE")
                cmbStkType.Focus()
            Else
                cmbStkType.SelectedIndex = cmbStkType.FindStringExact(ret_stk)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the chosen parent's MenuType in the Tag, which SaveMnuPoint sends as pmtype. NONE
    ''' stores 0.
    ''' </summary>
    Private Sub CMB_PARANT_MNU_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_PARANT_MNU.SelectedIndexChanged
        Dim item As ItemData1 = CType(Me.CMB_PARANT_MNU.Items(Me.CMB_PARANT_MNU.SelectedIndex), ItemData1)
        Me.CMB_PARANT_MNU.Tag = item.ItemDataID

    End Sub

    Private Sub chkAcPeriod_CheckedChanged(sender As Object, e As EventArgs) Handles chkAcPeriod.CheckedChanged
        If Not chkAcPeriod.Checked Then
        End If
    End Sub
End Class
