' A sales invoice MDI child form that opens one MySQL connection in its constructor and shares it
' with every query the form runs. ShowGUI stores the book and menu type, then SetCtrls builds a
' client and work order tree and sets up the entry grid; the form is shown only when that setup
' succeeds and is disposed otherwise. The tree is filled by one query for clients and then one
' query per client for its work order numbers. Every close path, whether the button, Alt+C or the
' closing event, ends in CloseMe, which releases the helpers and the connection.
Imports GARRETRA.Listers
Public Class SalesInvoice
    Private validator As GARRETRA.Validators.verify
    Private service_fetch As RaldaDor.Services.Fetch
    Private comon_func As GARRETRA.Common.comfunc
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    Private company_id, user_id, ept_id, ref_ac_id, menu_type, book_id As Integer
    Private database_name, ac_year As String
    ''' <summary>
    ''' Both flags are fixed in the constructor and passed on to comfunc.SetEntryPad, so they shape
    ''' the entry grid.
    ''' </summary>
    Private enable_single_posting, enable_roundof_net_amt As Boolean
    Public Sub New(ByVal databasename As String, companyid As Integer, acyear As String, userid As Integer, eptid As Integer, refacid As Integer)
        InitializeComponent()
        enable_single_posting = False
        enable_roundof_net_amt = True
        database_name = databasename
        company_id = companyid
        ac_year = acyear
        user_id = userid
        ept_id = eptid
        ref_ac_id = refacid
        service_fetch = New RaldaDor.Services.Fetch(database_name)
        comon_func = New GARRETRA.Common.comfunc
        ' The connection string comes from the Fetch service built for the same database name, so
        ' the tree queries and the entry pad work against that connection.
        mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(service_fetch.GetConnectionString)
        validator = New GARRETRA.Validators.verify
        Try
            ' The connection is opened once here and stays open until CloseMe; a failure shows the
            ' message and disposes the form at once.
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CloseMe()
        End Try
    End Sub
    'SHOW GUI METHOD
    Public Sub ShowGUI(ByVal parent As Form, ByVal menuname As String, bookid As Integer, menutype As Integer, menuacname As String, Optional LoadingFromLedger As Boolean = False)
        Me.MdiParent = parent
        Me.Text = "Sales Invoice"
        ' book_id and menu_type must be stored before SetCtrls runs, because SetEntryPad reads
        ' menu_type.
        book_id = bookid
        menu_type = menutype
        ' When setup fails, the form is disposed rather than shown.
        If SetCtrls() = True Then Me.Show() Else Me.CloseMe()
    End Sub
    'SET CONTROL METHOD
    Private Function SetCtrls() As Boolean
        ' The steps run in order: tree, then entry pad, then column widths, then appearance. Any
        ' exception stops the rest and returns False; the message has already been shown.
        Dim success As Boolean = False
        Try
            SetTreeList()
            comon_func.SetEntryPad(FLX_ENTRY, FLX_TOTAL, ept_id, mysql_conn, menu_type, False, enable_roundof_net_amt, False, "", "", "", False, True, enable_single_posting, False, False, False)
            comon_func.SetEntryEditorColumnWidth(FLX_ENTRY, FLX_TOTAL, "desc1")
            service_fetch.SetFlexGridAppearance(Me)
            success = True
        Catch ex As Exception
            success = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return success
    End Function
    ''' <summary>
    ''' Drops the helper references and disposes the form. The Finally closes and disposes the
    ''' connection only when its state is not Closed, and it does so even if Dispose throws, since
    ''' that exception is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            comon_func = Nothing
            service_fetch = Nothing
            validator = Nothing
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State <> ConnectionState.Closed Then
                    mysql_conn.Close()
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub
    'FORM CLOSING
    Private Sub SalesInvoice_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route goes through CloseMe, so the connection is released.
        Me.CloseMe()
    End Sub
    ''' <summary>
    ''' Sets the tree to a read-only, single-column list with an always visible find panel that
    ''' highlights matches, then rebuilds its content.
    ''' </summary>
    Private Sub SetTreeList()
        With Me.TreeListCtrl
            .OptionsBehavior.Editable = False
            .OptionsBehavior.AutoNodeHeight = True
            .OptionsView.AutoWidth = True
            .OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
            .OptionsView.ShowColumns = False
            .OptionsView.ShowCaption = False
            .OptionsView.ShowRoot = True
            .OptionsView.ShowIndicator = False
            .OptionsView.ShowHorzLines = False
            .OptionsView.ShowVertLines = False
            .OptionsSelection.MultiSelect = False
            .OptionsSelection.UseIndicatorForSelection = False
            .OptionsSelection.SelectNodesOnRightClick = False
            .OptionsSelection.InvertSelection = True
            .OptionsSelection.EnableAppearanceFocusedRow = False
            .OptionsSelection.EnableAppearanceFocusedCell = True
            .OptionsFind.AllowFindPanel = True
            .OptionsFind.AllowIncrementalSearch = False
            .OptionsFind.AlwaysVisible = True
            .OptionsFind.FindMode = DevExpress.XtraTreeList.FindMode.Always
            .OptionsFind.HighlightFindResults = True
            .OptionsFind.ShowClearButton = True
            .OptionsFind.ShowFindButton = False
            ' Clearing nodes and columns first means that running this again rebuilds the tree
            ' instead of adding duplicate columns.
            .ClearNodes()
            .Columns.Clear()
            .Columns.Add()
            ' Every node level writes into this one "client" field: clients, work order numbers
            ' and department names all share it.
            .Columns.Item(0).Name = "client"
            .Columns.Item(0).FieldName = "client"
            .Columns.Item(0).Caption = "Clients"
            .Columns.Item(0).FilterMode = DevExpress.XtraGrid.ColumnFilterMode.Value
            .Columns.Item(0).VisibleIndex = 0
        End With
        PolulateTreeList()
    End Sub
    Private Sub PolulateTreeList()
        Dim sqlstring As String = ""
        Dim dtable As New DataTable
        Dim tlistNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' Passed ByRef to SetTreeClientChildNodes, which adds one for each work order, and then
        ' raised by one per client. Example: client A with two work orders goes 0 to 2 to 3, so
        ' client B is appended with 3.
        Dim child_loc As Integer = 0
        Try
            ' The database name is wrapped in backticks, with any backtick inside it doubled, so
            ' it stays a single identifier. The left join keeps work orders whose client has no
            ' account row. Grouping by client id gives one root node per distinct client.
            sqlstring = "select clintmst.acname as client,cor_wo.client_id as clint_id from defaultsas.cor_wo cor_wo left join `" & If(database_name, "").Replace("`", "``") & "`.accountmaster clintmst on (clintmst.trnasid=cor_wo.client_id) group by cor_wo.client_id,clintmst.acname order by client;"
            dtable = comon_func.GetData(sqlstring, mysql_conn, False)
            With Me.TreeListCtrl
                ' BeginUpdate and EndUpdate in try/finally give one redraw for the whole fill and
                ' release the update lock even if a row throws.
                .BeginUpdate()
                Try
                For Each drow As DataRow In dtable.Rows
                    tlistNode = .AppendNode(Nothing, child_loc)
                    tlistNode.SetValue("client", drow("client"))
                    SetTreeClientChildNodes(tlistNode, drow("clint_id"), child_loc)
                    child_loc += 1
                    tlistNode = Nothing
                Next
                Finally
                .EndUpdate()
                End Try
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PolulateTreeList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The rethrow reaches SetCtrls, so a failed client query keeps the form from being
            ' shown.
            Throw
        End Try
    End Sub
    Private Sub SetTreeClientChildNodes(ByVal TreListNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal ClientId As Integer, ByRef node_id As Integer)
        Dim sqlstring As String = ""
        Dim dtable As New DataTable
        Dim tlistNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            ' ClientId is an Integer, so only digits enter the SQL. lpad to 15 with '0' makes
            ' numeric work order numbers sort by value: "9" becomes "000000000000009" and sorts
            ' before "000000000000010". MySQL's lpad also cuts longer values down to 15 characters
            ' for the sort.
            sqlstring = "select cor_wo.wo_no as wo_number from defaultsas.cor_wo cor_wo where (cor_wo.client_id=" & ClientId & ") order by lpad(wo_number,15,'0');"
            dtable = comon_func.GetData(sqlstring, mysql_conn, False)
            With Me.TreeListCtrl
                For Each drow As DataRow In dtable.Rows
                    ' Counts each appended child so the caller's counter stays in step with the
                    ' nodes added.
                    node_id += 1
                    tlistNode = .AppendNode(Nothing, TreListNode)
                    tlistNode.SetValue("client", drow("wo_number"))
                    tlistNode = Nothing
                Next
            End With
        Catch ex As Exception
            ' The error is shown but not rethrown, so a failure for one client leaves it without
            ' children and the outer loop goes on to the next client.
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetTreeClientChildNodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtable) Then dtable.Dispose()
            tlistNode = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Appends the department names of one work order as children of the given node and advances
    ''' node_id once per name, in the same way as the client child method.
    ''' </summary>
    Private Sub SetTreeWorOrderChildNodes(ByVal TreListNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal WorkOrderNumber As String, ByRef node_id As Integer)
        Dim sqlstring As String = ""
        Dim dtable As New DataTable
        Dim tlistNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            ' The work order number is escaped with MySqlHelper.EscapeString and quoted, and
            ' Nothing becomes an empty string, so the value stays inside the string literal.
            sqlstring = "select cor_wo.dep_name from defaultsas.cor_wo cor_wo where (cor_wo.wo_no='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(WorkOrderNumber, "")) & "') order by dep_name;"
            dtable = comon_func.GetData(sqlstring, mysql_conn, False)
            With Me.TreeListCtrl
                For Each drow As DataRow In dtable.Rows
                    node_id += 1
                    tlistNode = .AppendNode(Nothing, TreListNode)
                    tlistNode.SetValue("client", drow("dep_name"))
                    tlistNode = Nothing
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetTreeWorOrderChildNodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtable) Then dtable.Dispose()
            tlistNode = Nothing
        End Try
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' The button has two states. With the "Close [Alt+C]" caption it closes the form; with any
        ' other caption a click only restores that caption.
        If Me.BTN_CLOSE.Text = "Close [Alt+C]" Then
            Me.Close()
        Else
            Me.BTN_CLOSE.Text = "Close [Alt+C]"
        End If
    End Sub
    '-------------SET KEY-DOWN EVENTS
    Private Sub SalesInvoice_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut needs its exact modifier set; for example Ctrl+Shift+S does not save.
        If Not e.Shift And e.Control And Not e.Alt And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick() 'SAVE
        If Not e.Shift And e.Control And Not e.Alt And e.KeyCode = Keys.P Then BTN_PRINT.PerformClick() 'PRINT
        If Not e.Shift And Not e.Control And e.Alt And e.KeyCode = Keys.C Then BTN_CLOSE.PerformClick() 'CLOSE
        If Not e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.Escape Then
            ' Esc acts only while the button reads "Cancel [Esc]", so it cancels that state but
            ' never closes the form.
            If Me.BTN_CLOSE.Text = "Cancel [Esc]" Then
                Me.BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.E Then DOCPNEL_WO.Show() 'SHOW LIST PANEL
    End Sub
    Private Sub FLX_ENTRY_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterResizeColumn
        ' Resizing an entry column re-aligns FLX_TOTAL with FLX_ENTRY through the shared helper.
        comon_func.ResizeEntryEditorColumns(FLX_ENTRY, FLX_TOTAL)
    End Sub
End Class
