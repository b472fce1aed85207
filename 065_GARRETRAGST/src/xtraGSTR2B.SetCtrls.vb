' Sets up the GSTR-2B reconciliation screen and its drill-down from the summary grid. SetCtrls
' runs first: it resets controls, fills the month combo, hides the tab headers and adds the
' columns of dtble_PR, then calls SetGridCtrls. SetGridCtrls builds a fixed table of eighteen
' match-category rows, six for each of three document groups, and binds it to GridViewSum with
' grouping, number formats, sums and a hyperlink editor on the match-type column. Clicking that
' link runs Repo_item_hyperlink_Click, which checks the row's document count and calls
' VewMatchData. It switches to the view tab only when VewMatchData returns True.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators.verify
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Handles clicks on the hyperlink editor in the Match Type column. It reads the focused row
    ''' handle, so it relies on the clicked row being the focused one when the link fires.
    ''' </summary>
    Private Sub Repo_item_hyperlink_Click(sender As Object, e As EventArgs)
        Dim row_id As Integer = GridViewSum.FocusedRowHandle
        ' The cell value comes back as Object and is compared late-bound. A count of zero, which
        ' every row starts with, shows the warning instead of opening the detail view.
        If GridViewSum.GetRowCellValue(row_id, "nodocs") > 0 Then
            ' The tab changes only when VewMatchData reports success, so a failed or empty load
            ' leaves the user on the summary page.
            If Me.VewMatchData(row_id) = True Then
                Me.TabCtrl.SelectedTabPage = Me.XtraTPView
            End If
        Else
            XtraMessageBox.Show("There are no data to view or update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every step below completes. Any exception is shown in a message
    ''' tagged with the method name, and the method returns False instead of rethrowing.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim ret As Boolean = False
        Try
            ' Stays disabled after setup, so saved data cannot be deleted from this screen until
            ' other code enables the button.
            btnDelSavedData.Enabled = False
            ' Stores the company's period start in currentPeriodFrom for later use, reading it
            ' through the shared MySQL connection.
            currentPeriodFrom = validator.GetCompanyPediodStart(Me.company_id, Me.mysqlConn, 0, "")

            ' Fills CMB_MONTHS through the binding helper. It passes the table and column names
            ' gstr2b_xl, taxperiod and mnthno along with the company id and connection.
            Me.ctrlBind.SetMonthNameCombo(CMB_MONTHS, "gstr2b_xl", "taxperiod", "mnthno", company_id, mysqlConn)


            Me.LblMatchHeader.Text = " "
            ' With both header options off, users cannot click between tab pages. Pages change
            ' only in code, as the hyperlink handler does.
            Me.TabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' DataColumnCollection.Add throws on a duplicate column name, so SetCtrls must run
            ' only once per form instance. The DefaultValue settings give new rows "" or 0 instead
            ' of DBNull.
            Me.dtble_PR.Columns.Add("gstin", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("lname", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("doc_type", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("doc_no", GetType(String)).DefaultValue = ""
            ' Several columns come in pairs, a plain name beside a b2-prefixed one
            ' (doc_no/b2doc_no, doc_dt/b2doc_dt, taxbleval/b2taxbleval, taxval/b2taxval), so the
            ' two sides sit in one row.
            Me.dtble_PR.Columns.Add("b2doc_no", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("doc_dt", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("b2doc_dt", GetType(String)).DefaultValue = ""
            ' b2_dt is the only column added without a default, so new rows hold DBNull here until
            ' a date is assigned.
            Me.dtble_PR.Columns.Add("b2_dt", GetType(Date))
            Me.dtble_PR.Columns.Add("taxbleval", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("b2taxbleval", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("igst", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("cgst", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("sgst", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("cess", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("taxval", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("b2taxval", GetType(Double)).DefaultValue = 0.0
            Me.dtble_PR.Columns.Add("flg", GetType(Integer)).DefaultValue = 0
            Me.dtble_PR.Columns.Add("id", GetType(Integer)).DefaultValue = 0

            Me.dtble_PR.Columns.Add("mnth", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("mnthno", GetType(Integer)).DefaultValue = 0
            Me.dtble_PR.Columns.Add("menutype", GetType(Integer)).DefaultValue = 0
            Me.dtble_PR.Columns.Add("fdate", GetType(String)).DefaultValue = ""
            Me.dtble_PR.Columns.Add("db", GetType(String)).DefaultValue = ""

            ' Runs after the table schema is in place. SetGridCtrls catches and reports its own
            ' errors, so a grid failure still lets SetCtrls return True.
            Me.SetGridCtrls()
            ret = True

        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[SetCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Builds the summary table in memory, binds it to GrdCtrlSum and configures GridViewSum. The
    ''' DataTable and the hyperlink item are created fresh on each call.
    ''' </summary>
    Private Sub SetGridCtrls()
        Dim dtleSetGrid As DataTable = New DataTable
        Dim dt_row As DataRow
        Try
            ' These column names must match the GridViewSum column lookups below and the "nodocs"
            ' field read by the click handler.
            dtleSetGrid.Columns.Add("grphead", GetType(String)).DefaultValue = ""
            dtleSetGrid.Columns.Add("result", GetType(String)).DefaultValue = ""
            dtleSetGrid.Columns.Add("mtype", GetType(String)).DefaultValue = ""
            dtleSetGrid.Columns.Add("nodocs", GetType(Integer)).DefaultValue = 0
            dtleSetGrid.Columns.Add("taxableval", GetType(Double)).DefaultValue = 0
            dtleSetGrid.Columns.Add("taxval", GetType(Double)).DefaultValue = 0

            'Add data rows
            dt_row = dtleSetGrid.NewRow
            ' Rows go in fixed order: three groups, each with three Match rows then three Mismatch
            ' rows. Grouping sorts by text, so the "01."/"02."/"03." prefixes keep the groups in
            ' order, and "Match" sorts before "Mismatch" because 'a' comes before 'i'.
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M1 Exact match"
            ' Counts and amounts start at zero. Until they are set, the click handler reports that
            ' there is nothing to view.
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M2 Partial match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M3 Probable match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            'Add data rows
            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M4(1) Unmatched"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M4(2) In GSTR-2B not in Purchase Register"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "01. Suppliers from registered persons (B2B)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M4(3) In Purchase Register not in GSTR-2B"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M5 Exact match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M6 Partial match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M7 Probable match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            'Add data rows
            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M8(1) Unmatched"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M8(2) In GSTR-2B not in Debit Note Register"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "02. Credit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M8(3) In Debit Note Register not in GSTR-2B"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M9 Exact match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M10 Partial match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Match"
            dt_row("mtype") = "M11 Probable match"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            'Add data rows
            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M12(1) Unmatched"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M12(2) In GSTR-2B not in Credit Note Register"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            dt_row = dtleSetGrid.NewRow
            dt_row("grphead") = "03. Debit Note from registered person (CDNR)"
            dt_row("result") = "Mismatch"
            dt_row("mtype") = "M12(3) In Credit Note Register not in GSTR-2B"
            dt_row("nodocs") = 0
            dt_row("taxableval") = 0
            dt_row("taxval") = 0
            dtleSetGrid.Rows.Add(dt_row)

            ' Clearing the source and rebinding inside BeginUpdate/EndUpdate lets the grid create
            ' its columns from dtleSetGrid. The Columns("...") lookups below depend on that
            ' binding having happened first.
            GrdCtrlSum.DataSource = Nothing
            GrdCtrlSum.BeginUpdate()
            GrdCtrlSum.DataSource = dtleSetGrid
            GrdCtrlSum.EndUpdate()
            GridViewSum.Columns("grphead").Caption = "Document Type"
            ' Caption text is shown as written, including its spelling.
            GridViewSum.Columns("result").Caption = "Maching Result"
            GridViewSum.Columns("mtype").Caption = "Match Type"
            GridViewSum.Columns("nodocs").Caption = "No. of Documents"
            GridViewSum.Columns("taxableval").Caption = "Taxable Value"
            GridViewSum.Columns("taxval").Caption = "Total Tax Value"
            ' Two grouping levels, document type then Match/Mismatch. Only the match-type rows
            ' show as data rows beneath them.
            GridViewSum.Columns("grphead").GroupIndex = 0
            GridViewSum.Columns("result").GroupIndex = 1
            ' Turning merging off keeps equal adjacent values, such as the initial zeros, in
            ' separate cells when cell merging is active.
            GridViewSum.Columns("nodocs").OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.False
            GridViewSum.Columns("taxableval").OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.False
            GridViewSum.Columns("taxval").OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.False

            ' Filtering stays on only for the two grouping columns.
            GridViewSum.Columns("mtype").OptionsFilter.AllowFilter = False
            GridViewSum.Columns("nodocs").OptionsFilter.AllowFilter = False
            GridViewSum.Columns("taxableval").OptionsFilter.AllowFilter = False
            GridViewSum.Columns("taxval").OptionsFilter.AllowFilter = False

            GridViewSum.Columns("nodocs").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' Counts are shown as plain integers. Amounts use "{0:f2}", so 1234.5 displays as
            ' 1234.50.
            GridViewSum.Columns("nodocs").DisplayFormat.FormatString = "{0}"
            GridViewSum.Columns("taxableval").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            GridViewSum.Columns("taxableval").DisplayFormat.FormatString = "{0:f2}"
            GridViewSum.Columns("taxval").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            GridViewSum.Columns("taxval").DisplayFormat.FormatString = "{0:f2}"

            ' The hyperlink editor makes each match type clickable and routes the click to
            ' Repo_item_hyperlink_Click. It is also added to RepositoryItems so the grid holds it.
            Dim reposit_view As New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
            AddHandler reposit_view.Click, AddressOf Repo_item_hyperlink_Click
            GrdCtrlSum.RepositoryItems.Add(reposit_view)
            GridViewSum.Columns("mtype").ColumnEdit = reposit_view

            ' Group summaries sum each numeric field per group and show the total under the
            ' matching column in the group footer. For example, B2B rows with counts 3, 0 and 2
            ' under Match give 5 for that result group, and that amount also adds into the B2B
            ' total.
            Dim GridGroupSummaryItem1 As New DevExpress.XtraGrid.GridGroupSummaryItem()
            With GridGroupSummaryItem1
                .FieldName = "nodocs"
                .SummaryType = DevExpress.Data.SummaryItemType.Sum
                .DisplayFormat = "{0}"
                .ShowInGroupColumnFooter = GridViewSum.Columns("nodocs")
            End With
            GridViewSum.GroupSummary.Add(GridGroupSummaryItem1)

            Dim GridGroupSummaryItem2 As New DevExpress.XtraGrid.GridGroupSummaryItem()
            With GridGroupSummaryItem2
                .FieldName = "taxableval"
                .SummaryType = DevExpress.Data.SummaryItemType.Sum
                .DisplayFormat = "{0:f2}"
                .ShowInGroupColumnFooter = GridViewSum.Columns("taxableval")
            End With
            GridViewSum.GroupSummary.Add(GridGroupSummaryItem2)

            Dim GridGroupSummaryItem3 As New DevExpress.XtraGrid.GridGroupSummaryItem()
            With GridGroupSummaryItem3
                .FieldName = "taxval"
                .SummaryType = DevExpress.Data.SummaryItemType.Sum
                .DisplayFormat = "{0:f2}"
                .ShowInGroupColumnFooter = GridViewSum.Columns("taxval")
            End With
            GridViewSum.GroupSummary.Add(GridGroupSummaryItem3)

            ' Column summary items total each field over all eighteen rows for the view footer,
            ' using the same formats as the cells.
            GridViewSum.Columns("nodocs").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewSum.Columns("nodocs").SummaryItem.DisplayFormat = "{0}"
            GridViewSum.Columns("taxableval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewSum.Columns("taxableval").SummaryItem.DisplayFormat = "{0:f2}"
            GridViewSum.Columns("taxval").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
            GridViewSum.Columns("taxval").SummaryItem.DisplayFormat = "{0:f2}"
            ' Expands both grouping levels so all rows are visible at once instead of only
            ' collapsed group headers.
            GridViewSum.ExpandAllGroups()

        Catch ex As Exception
            ' Reports the error tagged with the method name and does not rethrow, so the caller
            ' goes on with a partly configured grid.
            XtraMessageBox.Show("[SetGridCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt_row = Nothing
        End Try


    End Sub
End Class
