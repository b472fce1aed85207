' Sets up and loads a stock report form over one MySQL connection that the constructor opens and
' every later query shares. XShow sets the MDI parent and company, then calls SetValues to fill
' the company, period, stock-type and layout controls, and clicks BTN_LOAD for the first load.
' LoadReport runs the stock_from_accounts stored procedure once for each stock-type entry and
' hands each result to WriteStockData. For a full load it then sorts the report by UNIQ_ID and
' adds cumulative balances. Opening stock per company and stock type is read from and saved to
' stktype_trans through three edit boxes. CloseMe releases the helpers, the report table and the
' connection, and runs on setup failure and on closing.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel

Partial Public Class XtraStock_Report
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the helper objects from the database name before opening the connection, since the
    ''' connection string comes from the services helper. If opening fails, the error is shown and
    ''' CloseMe disposes the form while it is still being constructed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        verify = New GARRETRA.Validators.verify
        ctrl_binding = New GARRETRA.Common.ControlBindings
        comn_func = New GARRETRA.Common.comfunc
        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' companyid must be set before SetValues runs, because the company list, both period dates and
    ''' every later company filter read it. If setup fails, the form is closed instead of shown.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal company_id As Long)
        MdiParent = parent
        Text = "Stock Report"
        companyid = company_id
        If SetValues() Then
            Show()
            ' The first load is triggered only after Show, so the user sees the form while the
            ' query runs.
            BTN_LOAD.PerformClick()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when no step throws and LoadStockTypes finds at least one stock type.
    ''' XShow closes the form on False, so an exception here also closes it.
    ''' </summary>
    Private Function SetValues() As Boolean
        Dim bln_result As Boolean = False
        Try
            PBAR_CTRL.Position = 0
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With the tab headers hidden, the user cannot switch pages directly. Page changes
            ' come from code such as BTN_BACK_Click.
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ctrl_binding.SetCompanyCmbList(CMB_COMPANY, mysql_conn, companyid, "")
            ' The date range starts as the company's stored period start and end. LoadReport later
            ' parses both values to build the period text.
            TXT_DT_FROM.EditValue = verify.GetCompanyPediodStart(companyid, mysql_conn, 0, "")
            TXT_DT_TO.EditValue = verify.GetCompanyPediodEnd(companyid, mysql_conn, 0, "")
            ' Index 1 of the stock-on list is the starting choice. The report-type index itself,
            ' not its text, is later sent as ST_REP_TYPE.
            CMB_STOCK_ON.SelectedIndex = 1
            CMB_REP_TYPE.SelectedIndex = 0
            CMB_STOCK_TYPE.SelectedIndex = 0
            BTN_PREVIEW.Enabled = False
            LNK_SAVEOPNING.Enabled = False
            LayoutControlGroup7.Enabled = False
            ' LoadReportLayout catches its own errors, so a bad layout folder never fails setup.
            ' Only the stock-type result decides the return value.
            LoadReportLayout()
            bln_result = LoadStockTypes()
        Catch ex As Exception
            XtraMessageBox.Show("[SetValues]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bln_result
    End Function
    ''' <summary>
    ''' Rebuilds the stock-type list as "ALL" followed by each stktypes value in query order. For
    ''' example, rows B and A give the items ALL, A, B. If the table is empty, it warns and returns
    ''' False, so setup fails and the form closes.
    ''' </summary>
    Private Function LoadStockTypes() As Boolean
        Dim bln_result As Boolean = False
        Dim mystr As String = ""
        Dim dta_table As New DataTable
        Dim repo_itm As RepositoryItemComboBox
        Try
            mystr = "select stktypes from stktype order by stktypes;"
            dta_table = comn_func.GetData(mystr, mysql_conn, False)
            If dta_table.Rows.Count > 0 Then

                repo_itm = CMB_STOCK_TYPE.Properties
                repo_itm.Items.Clear()
                repo_itm.BeginUpdate()
                ' "ALL" is always index 0, so SelectedIndex 0 selects it. LoadReport iterates
                ' every entry, this one included.
                repo_itm.Items.Add("ALL")
                For Each drow As DataRow In dta_table.Rows
                    repo_itm.Items.Add(drow("stktypes"))
                Next
                repo_itm.EndUpdate()
                repo_itm = Nothing
                CMB_STOCK_TYPE.SelectedIndex = 0
                bln_result = True
            Else
                XtraMessageBox.Show("There is no stock type found! Add it from menu point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            bln_result = False
            XtraMessageBox.Show("[LoadStockTypes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dta_table) Then
                dta_table.Dispose()
            End If
        End Try
        Return bln_result
    End Function
    ''' <summary>
    ''' Runs from the constructor, from XShow and from FormClosing. Any error while releasing the
    ''' helpers and disposing the form is ignored, and the Finally block still handles the
    ''' connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(dtble_report) Then
                dtble_report.Dispose()
            End If
            services = Nothing
            verify = Nothing
            ctrl_binding = Nothing
            comn_func = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            'do nothing
        Finally
            If Not IsNothing(mysql_conn) Then
                ' The connection is disposed here only when its state is not Closed.
                If mysql_conn.State <> [ConnectionState].Closed Then
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub
    Private Sub XtraStock_Report_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub XtraStock_Report_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut requires exactly the listed modifiers. For example, Shift+F5 matches
        ' nothing because every plain-key check demands that Shift is not held.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
            BTN_PREVIEW.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.T Then
            LoadReportSettings()
        End If
        ' Ctrl+S calls SaveOpeningStock directly, whatever the state of the LNK_SAVEOPNING link.
        ' SaveOpeningStock itself saves only while page 0 is selected.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            SaveOpeningStock()
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        GeneratePreview()
    End Sub
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Back moves only from page 1 to page 0. On page 0 Escape has no effect.
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
        End If
    End Sub
    Private Sub TAB_CTRL_SelectedPageChangeAnimationCompleted(sender As Object, e As DevExpress.XtraTab.TabPageChangeEventArgs) Handles TAB_CTRL.SelectedPageChangeAnimationCompleted
        ' The page name is compared in upper case, so a page named "tp_main" also matches. Any
        ' other page sends focus to the preview control.
        If e.Page.Name.ToUpper = "TP_MAIN" Then
            TXT_DT_FROM.SelectAll()
            TXT_DT_FROM.Focus()
        Else
            GARRETRA_PREVIEW.Focus()
            GARRETRA_PREVIEW.Select()
        End If
    End Sub
    ''' <summary>
    ''' Reads acids for the stock module, with the module text escaped and Nothing treated as an
    ''' empty string. No match or an error returns an empty string. The result is trimmed.
    ''' </summary>
    Private Function GetAccountsIds(ByVal StockModule As String) As String
        Dim strAccountsIds As String = ""
        Dim myqry As String = ""
        Dim dta_table As New DataTable
        Try
            myqry = "select acids from stktype where (module='" & MySqlHelper.EscapeString(If(StockModule, "")) & "');"
            dta_table = comn_func.GetData(myqry, mysql_conn, False)
            If dta_table.Rows.Count > 0 Then
                ' If several stktype rows share the module, only the first returned row is used.
                strAccountsIds = dta_table.Rows(0)("acids")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetAccountsIds]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dta_table) Then
                dta_table.Dispose()
            End If
        End Try
        Return strAccountsIds.Trim
    End Function
    ''' <summary>
    ''' Fills the layout list with the .repx file names in the Reports\STOCKREPORT folder, in upper
    ''' case and without the extension. If the folder does not exist, it is created and the list is
    ''' left unchanged.
    ''' </summary>
    Private Sub LoadReportLayout()
        Dim rep_dir As String = My.Application.Info.DirectoryPath & "\Reports\STOCKREPORT\"
        Dim dir_info As IO.DirectoryInfo
        Dim file_inf As IO.FileInfo
        Try
            dir_info = New IO.DirectoryInfo(rep_dir)
            If dir_info.Exists Then
                CMB_REP_LYOUT.Properties.Items.Clear()
                CMB_REP_LYOUT.Properties.BeginUpdate()
                ' The list always starts with an empty entry ahead of the file names.
                CMB_REP_LYOUT.Properties.Items.Add("")
                For Each file_inf In dir_info.GetFiles("*.repx")
                    ' For example, "Stock Summary.repx" becomes "STOCK SUMMARY". Replace is
                    ' case-sensitive, so a file ending in ".REPX" keeps that text in its entry.
                    CMB_REP_LYOUT.Properties.Items.Add(file_inf.Name.Replace(".repx", "").ToUpper.Trim())
                Next
                CMB_REP_LYOUT.Properties.EndUpdate()
            Else
                dir_info.Create()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadReportLayout]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dir_info = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Resets the three opening fields to zero, then copies op_pcs, op_qty and op_amt from the
    ''' company's row for the current stock type. With no row, the zeros stay.
    ''' </summary>
    Private Sub LoadOpeningStock()
        Dim myqry As String = ""
        Dim dta_table As New DataTable
        ' The stock type id is looked up outside the Try block, so an exception from this lookup
        ' reaches the caller instead of this method's message box.
        Dim stktypeid As Integer = comn_func.GetStockTypeID(CMB_STOCK_TYPE.Text, mysql_conn)
        Try
            TXT_OP_PCS.EditValue = 0
            TXT_OP_QTY.EditValue = 0.0
            TXT_OP_AMT.EditValue = 0.0
            myqry = "select * from stktype_trans where (companyid=" & companyid & ") and (stkt_id=" & stktypeid & ");"
            dta_table = comn_func.GetData(myqry, mysql_conn, False)
            If dta_table.Rows.Count > 0 Then
                TXT_OP_PCS.EditValue = dta_table.Rows(0)("op_pcs")
                TXT_OP_QTY.EditValue = dta_table.Rows(0)("op_qty")
                TXT_OP_AMT.EditValue = dta_table.Rows(0)("op_amt")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetDataColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dta_table) Then
                dta_table.Dispose()
            End If
        End Try
    End Sub
    Private Sub SaveOpeningStock()
        Dim myqry As String = ""
        Dim stktypeid As Integer = comn_func.GetStockTypeID(CMB_STOCK_TYPE.Text, mysql_conn)
        Dim trans_id As Long = 0
        Try
            ' Nothing is saved, and no message shown, when the stock type id is zero or less or
            ' when the main page is not selected.
            If stktypeid > 0 Then
                If TAB_CTRL.SelectedTabPageIndex = 0 Then
                    ' The delete followed by the insert keeps one opening row per company and
                    ' stock type.
                    ' The new row's trnasid comes from GetMaxNo on stktype_trans before the insert
                    ' runs.
                    trans_id = comn_func.GetMaxNo("stktype_trans", "trnasid", mysql_conn, "")
                    ' Both commands run in one transaction. If either throws, the Using block
                    ' disposes the uncommitted transaction, which rolls it back, so the old row is
                    ' not lost without a new one.
                    Using mytrans As MySqlTransaction = mysql_conn.BeginTransaction()
                    myqry = "delete from stktype_trans where (stkt_id=" & stktypeid & ") and (companyid=" & companyid & ");"
                    Using delcmd As New MySqlCommand(myqry, mysql_conn, mytrans)
                        ' The command timeout reuses the connection's timeout value in seconds.
                        delcmd.CommandTimeout = mysql_conn.ConnectionTimeout
                        delcmd.ExecuteNonQuery()
                    End Using
                    myqry = "insert into stktype_trans (trnasid,stkt_id,companyid,op_pcs,op_qty,op_amt) values (@trnasid,@stkt_id,@companyid,@op_pcs,@op_qty,@op_amt);"
                    Using mycmd As New MySqlCommand(myqry, mysql_conn, mytrans)
                        mycmd.CommandTimeout = mysql_conn.ConnectionTimeout
                        mycmd.Parameters.AddWithValue("@trnasid", trans_id)
                        mycmd.Parameters.AddWithValue("@stkt_id", stktypeid)
                        mycmd.Parameters.AddWithValue("@companyid", companyid)
                        ' The edit values are passed as they are, so their runtime types decide
                        ' the parameter types.
                        mycmd.Parameters.AddWithValue("@op_pcs", TXT_OP_PCS.EditValue)
                        mycmd.Parameters.AddWithValue("@op_qty", TXT_OP_QTY.EditValue)
                        mycmd.Parameters.AddWithValue("@op_amt", TXT_OP_AMT.EditValue)
                        mycmd.ExecuteNonQuery()
                    End Using
                    mytrans.Commit()
                    End Using
                    ' ProperCase turns a stock type such as "GREY CLOTH" into "Grey Cloth" for the
                    ' message.
                    XtraMessageBox.Show("Opening stock values have been saved for stock type " & StrConv(CMB_STOCK_TYPE.Text, VbStrConv.ProperCase) & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SaveOpeningStock]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes any earlier STOCKDATA table and builds a new one. The three balance columns are
    ''' DataTable expressions, recomputed whenever their inputs change. The running-balance columns
    ''' are plain values filled later by UpdateRunningBalance.
    ''' </summary>
    Private Sub SetDataColumns()
        Try
            If Not IsNothing(dtble_report) Then
                dtble_report.Dispose()
            End If
            dtble_report = New DataTable("STOCKDATA")
            dtble_report.Columns.Add("UNIQ_ID", GetType(Integer)).DefaultValue = 0
            dtble_report.Columns.Add("MONTH_HEAD", GetType(String)).DefaultValue = ""
            dtble_report.Columns.Add("STOCK_ON", GetType(String)).DefaultValue = ""
            dtble_report.Columns.Add("REP_PERIOD", GetType(String)).DefaultValue = ""
            dtble_report.Columns.Add("PERIOD", GetType(String)).DefaultValue = ""
            dtble_report.Columns.Add("GREY_INWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("GREY_OUTWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("GREY_RETURN", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("MILL_OUTWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("MILL_INWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("MILL_SHORTAGE", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("FINISH_INWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("FINISH_OUTWARD", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("FINISH_RETURN", GetType(Double)).DefaultValue = 0
            ' Example: grey inward 100, return 10 and outward 30 give a balance of 80. Mill
            ' outward 50, inward 40 and shortage 2 give a mill balance of 8.
            dtble_report.Columns.Add("GREY_BALANCE", GetType(Double), "(GREY_INWARD+GREY_RETURN)-GREY_OUTWARD")
            dtble_report.Columns.Add("MILL_BALANCE", GetType(Double), "MILL_OUTWARD-(MILL_INWARD+MILL_SHORTAGE)")
            dtble_report.Columns.Add("FINISH_BALANCE", GetType(Double), "(FINISH_INWARD+FINISH_RETURN)-FINISH_OUTWARD")
            dtble_report.Columns.Add("GREY_RUNNING_BALANCE", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("MILL_RUNNING_BALANCE", GetType(Double)).DefaultValue = 0
            dtble_report.Columns.Add("FINISH_RUNNING_BALANCE", GetType(Double)).DefaultValue = 0
        Catch ex As Exception
            XtraMessageBox.Show("[SetDataColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' With LoadOpening True, the procedure gets ST_GROUP_BY "1", and sorting, running balances and
    ''' chart data are skipped. Otherwise it groups by stock_period_uniq. When WriteStockData
    ''' returns False, Exit Try leaves the result False, but the Finally block still re-enables
    ''' BTN_LOAD and restores the cursor.
    ''' </summary>
    Private Function LoadReport(ByVal LoadOpening As Boolean) As Boolean
        Dim bln_result As Boolean = False
        Dim dta_table As New DataTable
        Dim location_name As String = ""
        ' The period text is built before the Try block, so an unparseable date throws to the
        ' caller without this method's message. The procedure receives the dates as text in
        ' day/month/year form.
        Dim myperiod As String = DateTime.Parse(TXT_DT_FROM.EditValue).ToString("dd/MM/yyyy") & " to " & DateTime.Parse(TXT_DT_TO.EditValue).ToString("dd/MM/yyyy")
        Dim stkmodule As String = ""
        Try
            Cursor = Cursors.WaitCursor
            BTN_PREVIEW.Enabled = False
            BTN_LOAD.Enabled = False
            ' DoEvents lets the disabled buttons and the wait cursor repaint before the queries
            ' block the UI thread.
            Application.DoEvents()
            For Each stk_type As String In CMB_STOCK_TYPE.Properties.Items
                ' Reset clears both the rows and the columns, so each procedure call fills the
                ' table with its own schema.
                dta_table.Reset()
                stkmodule = comn_func.GetStockTypeModule(stk_type, mysql_conn)
                ' Entries with no module, or where GetWhere returns blank text, are skipped
                ' without a query.
                If stkmodule.Trim.Length > 0 Then
                    location_name = GetWhere(stkmodule, LoadOpening)
                    If location_name.Trim.Length > 0 Then
                        Using mydta_adaptor As New MySqlDataAdapter("stock_from_accounts", mysql_conn)
                            mydta_adaptor.SelectCommand.CommandTimeout = mysql_conn.ConnectionTimeout
                            mydta_adaptor.SelectCommand.CommandType = CommandType.StoredProcedure
                            mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_PERIOD", myperiod)
                            mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_REP_TYPE", CMB_REP_TYPE.SelectedIndex)
                            mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_WHERE", location_name)
                            mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_STOCK_ON", CMB_STOCK_ON.Text)
                            If LoadOpening Then
                                mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_GROUP_BY", "1")
                            Else
                                mydta_adaptor.SelectCommand.Parameters.AddWithValue("ST_GROUP_BY", "stock_period_uniq")
                            End If
                            mydta_adaptor.Fill(dta_table)
                        End Using
                        If WriteStockData(dta_table, stkmodule, LoadOpening) = False Then
                            Exit Try
                        End If
                    End If
                End If
            Next
            If LoadOpening = False Then
                ' Column lookup in the sort string ignores case, so "uniq_id" matches UNIQ_ID.
                ' ToTable replaces dtble_report with a sorted copy. The running balances depend on
                ' this order.
                dtble_report.DefaultView.Sort = "uniq_id ASC"
                dtble_report = dtble_report.DefaultView.ToTable
                UpdateRunningBalance()
                GenerateChartData()
            End If
            bln_result = True
        Catch ex As Exception
            bln_result = False
            XtraMessageBox.Show("[LoadReport]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dta_table) Then
                dta_table.Dispose()
            End If
            BTN_LOAD.Enabled = True
            Cursor = Cursors.Default
        End Try
        Return bln_result
    End Function
    ''' <summary>
    ''' Accumulates each balance in the current row order and writes the totals back to the row. For
    ''' example, grey balances 80, -20 and 5 give running balances of 80, 60 and 65.
    ''' </summary>
    Private Sub UpdateRunningBalance()
        Dim greybalance As Double = 0.0
        Dim millbalance As Double = 0.0
        Dim finishbalance As Double = 0.0
        Try
            PBAR_CTRL.Position = 0
            PBAR_CTRL.Properties.Maximum = dtble_report.Rows.Count
            For Each drow As DataRow In dtble_report.Rows
                greybalance += Val(drow("GREY_BALANCE"))
                millbalance += Val(drow("MILL_BALANCE"))
                finishbalance += Val(drow("FINISH_BALANCE"))
                drow("GREY_RUNNING_BALANCE") = greybalance
                drow("MILL_RUNNING_BALANCE") = millbalance
                drow("FINISH_RUNNING_BALANCE") = finishbalance
            Next
            ' AcceptChanges marks the running-balance edits as unchanged rows.
            dtble_report.AcceptChanges()
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateRunningBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The progress bar goes back to zero whether or not the loop completed.
            PBAR_CTRL.Position = 0
        End Try
    End Sub
End Class
