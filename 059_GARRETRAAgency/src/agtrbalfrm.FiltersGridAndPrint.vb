' Loads account groups into a filter panel, builds the trial balance grid with group headings,
' subtotals and totals, and prints or exports it. LoadGroups fills flx_filters from acgroupmaster;
' btn_OK checks that a group is shown, can save the choices as defaults, then clicks btn_show.
' CheckGroupTotal, LoadTrToGrd and SetSubTotal work one group at a time: LoadTrToGrd returns the
' row range that SetSubTotal sums. Every routine picks rows by the text in the types column ("H"
' heading, "D" account, "ST" subtotal). SetGrndTotal fills flxtot, and SetComapnyHead and
' PrintData copy their totals from it, so it must run before either.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports MIVOTOR

Partial Public Class agtrbalfrm

    ''' <summary>
    ''' Column indexes into flxtrbal, assigned in InitializeGrd (0 to 12).
    ''' </summary>
    Structure GrdCol
        Dim AccGrp As Integer
        Dim sel As Integer
        Dim acode As Integer
        Dim AccName As Integer
        ''' <summary>
        ''' The loops in SetSubTotal, SetGrndTotal and SetComapnyHead run from Opening To Balance,
        ''' so these four columns must keep consecutive indexes in this order.
        ''' </summary>
        Dim Opening As Integer
        Dim Debit As Integer
        Dim Credit As Integer
        Dim Balance As Integer
        Dim AcYear As Integer
        Dim UsId As Integer
        Dim CompId As Integer
        ''' <summary>
        ''' Holds the account's ACID; the group change uses it to build the id list for its UPDATE.
        ''' </summary>
        Dim AcTrnID As Integer
        ''' <summary>
        ''' Holds "H", "D" or "ST"; the Total row added by SetComapnyHead leaves it empty, so that
        ''' row counts as none of them.
        ''' </summary>
        Dim types As Integer
    End Structure

    ''' <summary>
    ''' Column indexes into flx_filters, assigned in InitializeGrd (0 to 5).
    ''' </summary>
    Structure filterGrd
        Dim srno As Integer
        Dim acgroup As Integer
        Dim show As Integer
        ''' <summary>
        ''' Holds "SUMMERY" or "DETAIL"; UpdateGrpSetting turns this text back into the stored 1 or
        ''' 0.
        ''' </summary>
        Dim summery As Integer
        ''' <summary>
        ''' Holds the group's TrnasID, which UpdateGrpSetting uses as the key of its UPDATE.
        ''' </summary>
        Dim acgpid As Integer
        ''' <summary>
        ''' Holds the Show value the row had when loaded, so unticking select-all can put it back.
        ''' </summary>
        Dim oldShow As Integer
    End Structure


#Region "Filters"
    ''' <summary>
    ''' F3, Escape and Cancel toggle the group filter panel; the link caption says what F3 does next.
    ''' </summary>
    Private Sub ShowHideFilters()
        ' The panel's own visibility decides the direction, so repeated calls alternate between
        ' showing and hiding it.
        If pnl_filters.Visible Then
            ll_filters.Text = "Show Filters [F3]"
            pnl_filters.Visible = False
            btn_show.Focus()
        Else
            ll_filters.Text = "Hide Filters [F3]"
            pnl_filters.Visible = True
            ' BringToFront keeps the panel above the trial balance grid it overlaps.
            pnl_filters.BringToFront()
            flx_filters.Select()
        End If
    End Sub

    Private Sub ll_filters_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_filters.LinkClicked
        ShowHideFilters()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ShowHideFilters()
    End Sub

    Private Sub btn_load_Click(sender As Object, e As EventArgs) Handles btn_load.Click
        LoadGroups()
    End Sub

    ''' <summary>
    ''' This text is also the box's grey placeholder. Every check trims and upper-cases it, so a
    ''' user who types the hint in any case is treated as having typed nothing.
    ''' </summary>
    Private Const SEARCH_HINT As String = "YOU CAN USE * TO DETAILED SEARCH"

    ''' <summary>
    ''' Fills flx_filters with the account groups: all of them, or, in search mode, those whose name
    ''' starts with the search text ("*" stands for any text, so "*BANK" finds names ending in BANK).
    ''' Show and Summery start from the flags saved in acgroupmaster.
    ''' </summary>
    Private Sub LoadGroups()
        Dim Sql As String = ""
        Dim dt As New DataTable
        Dim criteria As String = txt_csearch.Text
        Dim rowidx As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The all-groups query is used when search mode is off or the box shows only the hint,
            ' whatever else is typed.
            If rb_gcontseach.Checked = False OrElse criteria.Trim.ToUpper = SEARCH_HINT Then
                Sql = "SELECT * FROM acgroupmaster ORDER BY AcGpName,`schedule`;"
            Else
                Sql = "SELECT * FROM acgroupmaster WHERE AcGpName LIKE @crit ORDER BY AcGpName,`schedule`;"
                ' Without "*" the text becomes a prefix: "BANK" becomes "BANK%". With it, each "*"
                ' becomes "%": "*BANK" becomes "%BANK" and "S*BANK" becomes "S%BANK". Any "%" or
                ' "_" the user types also acts as a LIKE wildcard.
                criteria = If(criteria.Contains("*"), criteria.Replace("*", "%"), criteria & "%")
            End If
            Using da As New MySqlDataAdapter(Sql, conn)
                da.SelectCommand.Parameters.AddWithValue("@crit", criteria)
                da.Fill(dt)
            End Using
            With flx_filters
                ' Setting the count to 1 keeps only the caption row, so each load replaces the
                ' list instead of adding to it.
                .Rows.Count = 1
                For Each dr As DataRow In dt.Rows
                    rowidx = .Rows.Add.Index
                    ' Row 1 shows "01" and row 9 shows "09"; row 100 and later show all their
                    ' digits.
                    .Item(rowidx, filtercol.srno) = Format(rowidx, "00")
                    .Item(rowidx, filtercol.acgroup) = dr.Item("AcGpName")
                    .Item(rowidx, filtercol.acgpid) = dr.Item("TrnasID")
                    ' Only a stored "1" means YES; any other value, including NULL, loads as NO.
                    .Item(rowidx, filtercol.show) = If(dr.Item("show").ToString = "1", "YES", "NO")
                    ' This is copied after Show is set, so oldShow holds the loaded value before
                    ' any edit.
                    .Item(rowidx, filtercol.oldShow) = .Item(rowidx, filtercol.show)
                    .Item(rowidx, filtercol.summery) = If(dr.Item("showsumery").ToString = "1", "SUMMERY", "DETAIL")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadGroups")
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub chkbx_selall_CheckedChanged(sender As Object, e As EventArgs) Handles chkbx_selall.CheckedChanged
        ' Unticking puts each group back to the Show value it was loaded with.
        With flx_filters
            ' Row 0 is the caption row, so the loop starts at 1.
            For i As Integer = 1 To .Rows.Count - 1
                ' Ticking sets every row to YES and discards any edits. Unticking restores
                ' oldShow, which also discards edits made since the load.
                .Item(i, filtercol.show) = If(chkbx_selall.Checked, "YES", .GetDataDisplay(i, filtercol.oldShow))
            Next
        End With
    End Sub

    Private Sub chkbx_summall_CheckedChanged(sender As Object, e As EventArgs) Handles chkbx_summall.CheckedChanged
        With flx_filters
            For i As Integer = 1 To .Rows.Count - 1
                .Item(i, filtercol.summery) = If(chkbx_summall.Checked, "SUMMERY", "DETAIL")
            Next
        End With
    End Sub

    Private Sub txt_csearch_Enter(sender As Object, e As EventArgs) Handles txt_csearch.Enter
        contentSearchEnter()
    End Sub

    Private Sub txt_csearch_Leave(sender As Object, e As EventArgs) Handles txt_csearch.Leave
        contentSearchLeave()
    End Sub

    Private Sub txt_csearch_TextChanged(sender As Object, e As EventArgs) Handles txt_csearch.TextChanged
        ' Blank text or the hint means all groups; any other text switches to search mode.
        Dim searching As Boolean = txt_csearch.Text.Trim.Length > 0 AndAlso txt_csearch.Text.Trim.ToUpper <> SEARCH_HINT
        rb_gcontseach.Checked = searching
        rb_all.Checked = Not searching
    End Sub

    Private Sub txt_csearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_csearch.KeyPress
        ' Character 13 is Enter. Marking it handled stops it reaching the text box, and the click
        ' runs the same load as the button.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btn_load.PerformClick()
        End If
    End Sub

    Private Sub contentSearchEnter()
        txt_csearch.ForeColor = Color.Black
        ' When the box holds the hint, entering it clears the text; real text is selected instead,
        ' so typing replaces it.
        If txt_csearch.Text.Trim.ToUpper = SEARCH_HINT Then
            txt_csearch.Text = ""
        ElseIf txt_csearch.Text.Trim.Length > 0 Then
            txt_csearch.SelectAll()
        End If
    End Sub

    Private Sub contentSearchLeave()
        ' When the box is left empty, it goes back to the grey hint, which LoadGroups and the
        ' TextChanged check both treat as no search.
        If txt_csearch.Text.Trim.Length = 0 Then
            txt_csearch.ForeColor = Color.Gray
            txt_csearch.Text = SEARCH_HINT
        Else
            txt_csearch.ForeColor = Color.Black
        End If
    End Sub

    Private Sub rb_all_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rb_all.KeyPress, rb_gcontseach.KeyPress
        ' Enter loads the groups and moves to the list, unless none were found.
        If Asc(e.KeyChar) = 13 Then
            btn_load.PerformClick()
            ' A count of 1 means only the caption row is left, so focus stays on the radio button
            ' when nothing matched.
            If flx_filters.Rows.Count <= 1 Then
                CType(sender, Control).Focus()
            Else
                flx_filters.Focus()
            End If
        End If
    End Sub

    Private Sub chkbx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles chkbx_selall.KeyPress, chkbx_setdefault.KeyPress, chkbx_summall.KeyPress, chkbx_woop.KeyPress
        ' Enter on any of these check boxes moves to the next control, as Tab would.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' The panel is hidden before btn_show is clicked. The defaults are written to
        ' acgroupmaster only when the set-default box is ticked.
        If ValidateAcGpSelection() Then
            ShowHideFilters()
            If chkbx_setdefault.Checked Then UpdateGrpSetting()
            btn_show.PerformClick()
        Else
            MessageBox.Show("There is no Account Group selected to view." & vbCrLf &
                            "Select atleast one Account Group to view (Set Show Column value to 'YES')",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' True when the filter list is empty (nothing narrows the view) or at least one group is shown.
    ''' </summary>
    Private Function ValidateAcGpSelection() As Boolean
        ' Example: with no groups loaded the check passes. With three groups all set to NO it
        ' fails and the message is shown.
        If flx_filters.Rows.Count <= 1 Then Return True
        For idx As Integer = 1 To flx_filters.Rows.Count - 1
            If flx_filters.GetDataDisplay(idx, filtercol.show).ToUpper = "YES" Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Saves each listed group's Show and Summery choice as its default in acgroupmaster.
    ''' </summary>
    Private Sub UpdateGrpSetting()
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_filters
                For idx As Integer = 1 To .Rows.Count - 1
                    ' Each row gets its own command. The "1" and "0" written here are the same
                    ' text LoadGroups compares against, so a saved choice loads back unchanged.
                    Using cmd As New MySqlCommand("UPDATE acgroupmaster SET `show`=@show,`showsumery`=@sum WHERE TrnasID=@id;", conn)
                        cmd.Parameters.AddWithValue("@show", If(.GetDataDisplay(idx, filtercol.show).ToUpper = "YES", "1", "0"))
                        cmd.Parameters.AddWithValue("@sum", If(.GetDataDisplay(idx, filtercol.summery).ToUpper = "SUMMERY", "1", "0"))
                        ' Val turns the stored id text back into a number for the key.
                        cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(idx, filtercol.acgpid)))
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateGrpSetting")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Grid"
    ''' <summary>
    ''' A group is listed in the Standard view (0) only if one of its accounts has a closing balance,
    ''' and in the Opening Balance view (1) only if one has an opening balance.
    ''' </summary>
    Private Function CheckGroupTotal(ByVal pGroupName As String, ByVal type As Integer) As Boolean
        ' Doubling the single quotes keeps a group name such as O'NEIL from breaking the
        ' DataTable.Select filter text.
        For Each r As DataRow In DTBLE_TRIAL.Select("ACGROUP='" & pGroupName.Replace("'", "''") & "'")
            ' Any type other than 1, including the Detail view (2), takes the closing-balance test
            ' below.
            If type = 1 Then
                If Math.Round(Val(r("OPBAL")), 2) <> 0 Then Return True
            Else
                ' Example: OPBAL 100, DRBAL 50, CRBAL 150 gives a closing balance of 0, so that
                ' account does not list the group in the Standard view. It would in the Opening
                ' view, where 100 is not 0. Rounding to 2 places makes a 0.004 residue count as
                ' zero.
                If Math.Round(Val(r("OPBAL")) + Val(r("DRBAL")) - Val(r("CRBAL")), 2) <> 0 Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds the group's header row, then one "D" row per account that the view shows: Standard puts
    ''' the closing balance (opening + debit - credit) on its Debit or Credit side, Opening Balance
    ''' does the same with the opening, and Detail shows opening, debit, credit and closing. StartRow
    ''' and EndRow give the rows for SetSubTotal; a summary group's account rows are hidden. True when
    ''' at least one account row was added.
    ''' </summary>
    Private Function LoadTrToGrd(ByVal dRow As DataRow(), ByVal gTitle As String, ByVal type As Integer, ByRef StartRow As Integer, ByRef EndRow As Integer, ByVal SUMMERY As Boolean, ByRef grpHeadRow As Integer) As Boolean
        Dim bSuccess As Boolean = False
        Dim nRow As Integer
        Dim opBal, drBal, crBal, clBal, amt As Double
        With flxtrbal
            ' The group title is written into every cell from column 0 to AccName. Because the
            ' adjacent cells hold equal text, the row's merge setting can join them into one span.
            nRow = .Rows.Add().Index
            For i As Integer = 0 To bgrdCols.AccName
                .Item(nRow, i) = gTitle.ToUpper
            Next
            With .GetCellRange(nRow, 0, nRow, .Cols.Count - 1)
                .StyleNew.BackColor = Color.Silver
                .StyleNew.Font = New Font(flxtrbal.Font.FontFamily, 9, FontStyle.Bold)
                .StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End With
            .Rows(nRow).AllowMerging = True
            .Item(nRow, bgrdCols.types) = "H"
            ' grpHeadRow lets SetSubTotal write a summary group's totals onto this heading row.
            grpHeadRow = nRow
            ' If no account row follows, EndRow stays on the heading row, so EndRow is below
            ' StartRow and SetSubTotal's loop never runs.
            StartRow = nRow + 1
            For Each r As DataRow In dRow
                opBal = Val(r("OPBAL")) : drBal = Val(r("DRBAL")) : crBal = Val(r("CRBAL"))
                clBal = opBal + drBal - crBal
                If type = 0 AndAlso Math.Round(clBal, 2) = 0 Then Continue For
                If type = 1 AndAlso Math.Round(opBal, 2) = 0 Then Continue For
                bSuccess = True
                nRow = .Rows.Add().Index
                .SetCellCheck(nRow, bgrdCols.sel, CheckEnum.Unchecked)
                .Item(nRow, bgrdCols.AccGrp) = r("ACGROUP")
                .Item(nRow, bgrdCols.acode) = r("ACCODE").ToString.Trim
                .Item(nRow, bgrdCols.AccName) = r("ACCOUNT").ToString.Trim.ToUpper
                .Item(nRow, bgrdCols.AcTrnID) = r("ACID")
                .Item(nRow, bgrdCols.AcYear) = sAcYear
                .Item(nRow, bgrdCols.UsId) = USER_ID
                .Item(nRow, bgrdCols.CompId) = iCompanyID
                .Item(nRow, bgrdCols.types) = "D"
                If type = 2 Then
                    .Item(nRow, bgrdCols.Opening) = Format(opBal, COMPANY_DESIMALS_FORMAT)
                    .Item(nRow, bgrdCols.Debit) = Format(drBal, COMPANY_DESIMALS_FORMAT)
                    .Item(nRow, bgrdCols.Credit) = Format(crBal, COMPANY_DESIMALS_FORMAT)
                    .Item(nRow, bgrdCols.Balance) = Format(clBal, COMPANY_DESIMALS_FORMAT)
                Else
                    ' Example: a closing balance of -250 shows 0 in Debit and 250 in Credit. A
                    ' closing balance of 300 shows 300 in Debit and 0 in Credit.
                    amt = If(type = 0, clBal, opBal)
                    .Item(nRow, bgrdCols.Debit) = Format(If(amt > 0, amt, 0), COMPANY_DESIMALS_FORMAT)
                    .Item(nRow, bgrdCols.Credit) = Format(If(amt < 0, -amt, 0), COMPANY_DESIMALS_FORMAT)
                End If
                ' Hidden account rows keep their "D" mark, so SetGrndTotal still adds them; only
                ' PrintData, which skips hidden rows, leaves them out.
                .Rows(nRow).Visible = Not SUMMERY
            Next
            EndRow = nRow
        End With
        Return bSuccess
    End Function

    ''' <summary>
    ''' Sums the visible amount columns over the group's account rows into a "Sub Total" row, or,
    ''' for a summary group, into its header row. Marked "ST" so the grand total skips it.
    ''' </summary>
    Private Sub SetSubTotal(ByVal pStartRow As Integer, ByVal pEndRow As Integer, ByVal grpName As String, ByVal SUMMERY As Boolean, ByVal acGropHeadRow As Integer)
        Dim nSubTotalRow As Integer
        Dim sum As Double
        With flxtrbal
            ' A summary group reuses its heading row, whose mark then changes from "H" to "ST".
            ' That is why PrintData prints such a row with amounts rather than as a plain heading.
            nSubTotalRow = If(SUMMERY, acGropHeadRow, .Rows.Add().Index)
            ' Hidden amount columns are left blank on the subtotal row.
            For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                If .Cols(j).Visible Then
                    sum = 0
                    For i As Integer = pStartRow To pEndRow
                        ' Only "D" rows are summed, so the range can safely include the heading
                        ' row when the group added no accounts.
                        If .GetDataDisplay(i, bgrdCols.types) = "D" Then sum += Val(.GetDataDisplay(i, j))
                    Next
                    .Item(nSubTotalRow, j) = Format(sum, COMPANY_DESIMALS_FORMAT)
                End If
            Next
            ' This mark keeps the grand total from counting the row a second time.
            .Item(nSubTotalRow, bgrdCols.types) = "ST"
            If Not SUMMERY Then .Item(nSubTotalRow, bgrdCols.AccName) = "Sub Total"
            .GetCellRange(nSubTotalRow, 0, nSubTotalRow, .Cols.Count - 1).StyleNew.Font = New Font(.Font.FontFamily, 10, FontStyle.Bold)
        End With
    End Sub

    ''' <summary>
    ''' Adds the "D" rows of each visible amount column into flxtot. The trial balance tallies when
    ''' opening + debit - credit comes to zero; otherwise the difference is shown.
    ''' </summary>
    Private Sub SetGrndTotal()
        ' The array is sized up to the Balance index, so column indexes can be used directly as
        ' array positions.
        Dim tot(bgrdCols.Balance) As Double
        With flxtrbal
            For i As Integer = 1 To .Rows.Count - 1
                ' Hidden "D" rows of summary groups are counted too, because only the mark is
                ' checked.
                If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                    For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                        If .Cols(j).Visible Then tot(j) += Val(.GetDataDisplay(i, j))
                    Next
                End If
            Next
            For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                ' A hidden column's total is left as Nothing, so its cell shows empty.
                flxtot.Item(0, j) = If(.Cols(j).Visible, Format(tot(j), COMPANY_DESIMALS_FORMAT), Nothing)
            Next
        End With
        ' The Balance column is not part of the check. In the Standard view Opening is hidden and
        ' adds 0, so a debit of 5000 against a credit of 5000 tallies. In the Detail view an
        ' opening of 200 plus a debit of 700 against a credit of 900 also tallies.
        Dim diff As Double = Math.Round(tot(bgrdCols.Opening) + tot(bgrdCols.Debit) - tot(bgrdCols.Credit), 2)
        If diff = 0 Then
            flxtot.Item(0, bgrdCols.AccName) = "Trial Balance Tallied"
        Else
            flxtot.Item(0, bgrdCols.AccName) = "Trial Balance Difference of " & Format(diff, COMPANY_DESIMALS_FORMAT)
        End If
    End Sub

    ''' <summary>
    ''' Reads the heading company of the checked companies: their master company, or the company
    ''' itself when it has none.
    ''' </summary>
    Private Function GetCompanyData() As Boolean
        ' Each entry is stripped of spaces and quotes, and only whole numbers are kept: "'3',
        ' '5',x" becomes "3,5". A Nothing list becomes empty, and the function then returns False
        ' before any query runs.
        Dim ids As String = String.Join(",", If(COMPANY_IDS, "").Split(","c).Select(Function(x) x.Trim(" "c, "'"c)).Where(Function(x) Integer.TryParse(x, Nothing)))
        If ids.Length = 0 Then Return False
        Dim cols As String = "MAIN_CO.CoName AS CO_NAME,MAIN_CO.CoShopNo AS ADD1,MAIN_CO.CoStreetRd AS ADD2,MAIN_CO.CoOthers AS ADD3," &
                             "IFNULL(citymaster.CityName,SPACE(1)) AS CITY,IFNULL(statemaster.StName,SPACE(1)) AS STATE "
        Dim joins As String = "LEFT OUTER JOIN citymaster ON (MAIN_CO.CoCityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (MAIN_CO.CoState = statemaster.TrnasID) "
        Try
            ' The first query finds the master company of a listed company. The second falls back
            ' to the listed company itself, and the first query that returns rows ends the search.
            For Each sSql As String In {"SELECT " & cols & "FROM companymaster SUB_CO INNER JOIN companymaster MAIN_CO ON (SUB_CO.MasterCoID = MAIN_CO.TrnasID) " & joins & "WHERE (SUB_CO.TrnasID IN (" & ids & "));",
                                        "SELECT " & cols & "FROM companymaster MAIN_CO " & joins & "WHERE (MAIN_CO.TrnasID IN (" & ids & "));"}
                ' Reset clears both the rows and the columns, so the second query does not inherit
                ' the schema of the first.
                DTBLE_COMPANY.Reset()
                Using da As New MySqlDataAdapter(sSql, conn)
                    da.Fill(DTBLE_COMPANY)
                End Using
                If DTBLE_COMPANY.Rows.Count > 0 Then Return True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyData")
        End Try
        ' A query error and an empty result both end here with False.
        Return False
    End Function

    ''' <summary>
    ''' Puts five fixed heading rows (company, address, title, period, captions) above the trial
    ''' balance and a Total row, copied from flxtot, below it.
    ''' </summary>
    Private Sub SetComapnyHead()
        Dim heads As New List(Of String)
        If DTBLE_COMPANY.Rows.Count > 0 Then
            With DTBLE_COMPANY.Rows(0)
                heads.Add(.Item("CO_NAME").ToString.Trim.ToUpper)
                heads.Add((.Item("ADD1").ToString.Trim & " " & .Item("ADD2").ToString.Trim & " " & .Item("ADD3").ToString.Trim & " " & .Item("CITY").ToString.Trim & " " & .Item("STATE").ToString.Trim).Trim.ToUpper)
            End With
        Else
            ' Two blank lines keep the company and address slots, so the title still lands on row
            ' 2.
            heads.Add("") : heads.Add("")
        End If
        heads.Add("TRIAL BALANCE")
        heads.Add("From " & txtmak_FromDate.Text & " to " & txtmak_toDate.Text)
        Try
            With flxtrbal
                ' Inserting five rows moves every existing row down by five, so any row index
                ' saved before this call now points five rows higher up the grid.
                .Rows.InsertRange(0, 5)
                For nRow As Integer = 0 To 3
                    For j As Integer = 0 To .Cols.Count - 1
                        ' The cells are typed as String so the heading text can sit in numeric
                        ' amount columns.
                        .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                        .Item(nRow, j) = heads(nRow)
                    Next
                    .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    ' Row 0 uses 16-point bold, row 1 10-point regular, and rows 2 and 3 10-point
                    ' bold.
                    .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.Font = New Font(.Font.FontFamily, If(nRow = 0, 16, 10), If(nRow = 1, FontStyle.Regular, FontStyle.Bold))
                    .Rows(nRow).AllowMerging = True
                Next
                .GetCellRange(4, 0, 4, .Cols.Count - 1).StyleNew.DataType = GetType(String)
                .Item(4, bgrdCols.acode) = "CODE"
                .Item(4, bgrdCols.AccName) = "ACCOUNT"
                .Item(4, bgrdCols.Opening) = "OPENING"
                .Item(4, bgrdCols.Debit) = "DEBIT"
                .Item(4, bgrdCols.Credit) = "CREDIT"
                .Item(4, bgrdCols.Balance) = "BALANCE"
                .GetCellRange(4, 0, 4, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                ' Making the heading rows fixed keeps them on screen while scrolling. PrintData
                ' starts at Rows.Fixed, so these rows are not printed as data.
                .Rows.Fixed = 5
                ' The Total row goes last, and its types cell stays empty, so the H, D and ST
                ' checks all pass over it.
                Dim nTot As Integer = .Rows.Add().Index
                .Item(nTot, bgrdCols.AccName) = "Total"
                For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                    .Item(nTot, j) = flxtot.GetDataDisplay(0, j)
                Next
                .GetCellRange(nTot, 0, nTot, .Cols.Count - 1).StyleNew.Font = New Font(.Font.FontFamily, 10, FontStyle.Bold)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetComapnyHead")
        End Try
    End Sub

    Private Sub flxtrbal_KeyDown(sender As Object, e As KeyEventArgs) Handles flxtrbal.KeyDown
        ' Ctrl+Enter opens the ledger of the current row; plain Enter moves to the account name.
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then LoadLedger(flxtrbal.Row)
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then flxtrbal.Col = bgrdCols.AccName
    End Sub

    Private Sub flxtrbal_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxtrbal.BeforeEdit
        ' Only the tick column of account rows can be edited.
        e.Cancel = Not (e.Col = bgrdCols.sel AndAlso flxtrbal.GetDataDisplay(e.Row, bgrdCols.types) = "D")
    End Sub
#End Region

#Region "Options menu"
    Private Sub cms_options_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cms_options.Opening
        ' Both options need an account row under the cursor.
        Dim isAccount As Boolean = flxtrbal.Row > 0 AndAlso flxtrbal.GetDataDisplay(flxtrbal.Row, bgrdCols.types) = "D"
        tsm_showLedger.Enabled = isAccount
        tsm_cngacgrp.Enabled = isAccount
    End Sub

    Private Sub tsm_showLedger_Click(sender As Object, e As EventArgs) Handles tsm_showLedger.Click
        LoadLedger(flxtrbal.Row)
    End Sub

    ''' <summary>
    ''' Moves the ticked accounts (or the current one when none is ticked) to the group picked in
    ''' frmGroups, then offers to reload the trial balance.
    ''' </summary>
    Private Sub tsm_cngacgrp_Click(sender As Object, e As EventArgs) Handles tsm_cngacgrp.Click
        Dim ids As New List(Of String)
        With flxtrbal
            For rw As Integer = 1 To .Rows.Count - 1
                If .GetDataDisplay(rw, bgrdCols.types) = "D" AndAlso .GetCellCheck(rw, bgrdCols.sel) = CheckEnum.Checked Then ids.Add(CStr(CInt(Val(.GetDataDisplay(rw, bgrdCols.AcTrnID)))))
            Next
            ' With nothing ticked, the current account row is used instead.
            If ids.Count = 0 AndAlso .Row > 0 AndAlso .GetDataDisplay(.Row, bgrdCols.types) = "D" Then ids.Add(CStr(CInt(Val(.GetDataDisplay(.Row, bgrdCols.AcTrnID)))))
        End With
        If ids.Count = 0 Then
            MessageBox.Show("There is no Account selected for Group change.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim frmGrps As New frmGroups(Services.GetConnectedDatabaseName)
        ' The current row's group is passed to frmGroups even when the ticked rows belong to other
        ' groups.
        frmGrps.LoadMe(Me.MdiParent, flxtrbal.GetDataDisplay(flxtrbal.Row, bgrdCols.AccGrp))
        ' Nothing is updated unless GetAccountGrupID returns a positive id.
        If frmGrps.GetAccountGrupID > 0 Then
            Try
                ' The group head, group id and group name are all written, so the three stay in
                ' step for every chosen account.
                Using cmd As New MySqlCommand("UPDATE accountmaster SET AcType=@head,AcTypeGrpID=@grp,acgpname=@name WHERE TrnasID IN (" & String.Join(",", ids) & ");", conn)
                    cmd.Parameters.AddWithValue("@head", frmGrps.GetAccountGrupHead)
                    cmd.Parameters.AddWithValue("@grp", frmGrps.GetAccountGrupID)
                    cmd.Parameters.AddWithValue("@name", frmGrps.GetAccountGrupName)
                    cmd.ExecuteNonQuery()
                End Using
                If MessageBox.Show("Account group has been changed. Do you want to reload the Trial Balance?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then btn_show.PerformClick()
            Catch ex As Exception
                Exceptions(ex.Message, "tsm_cngacgrp_Click")
            End Try
        End If
    End Sub
#End Region

#Region "Print and Export"
    Private Sub btn_Print_Click(sender As Object, e As EventArgs) Handles btn_Print.Click
        ' Yes prints as text through DosPrint, No prints the grid itself, and Cancel only moves
        ' focus to Close.
        Select Case MessageBox.Show("Do you want to Print this Trial Balance in DOS Mode?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case DialogResult.Yes
                PrintData()
            Case DialogResult.No
                ' The tick column is hidden while the grid prints.
                flxtrbal.Cols(bgrdCols.sel).Visible = False
                flxtrbal.PrintGrid("GARRETRA_AGTRBAL", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog)
                ' The tick column is shown again right after PrintGrid returns, after the preview
                ' and print dialogs.
                flxtrbal.Cols(bgrdCols.sel).Visible = True
            Case Else
                btn_Close.Focus()
        End Select
    End Sub

    Private Function PrnAmt(ByVal v As Object) As String
        ' A blank or missing cell becomes 12 spaces. A value of 1234.5 becomes "1234.50" with 5
        ' spaces in front, so the amounts line up in fixed columns.
        If v Is Nothing OrElse v.ToString.Trim.Length = 0 Then Return Space(12)
        Return Format(Val(v), "0.00").PadLeft(12)
    End Function

    ''' <summary>
    ''' Text print through DosPrint: heading, then every visible row below the heading rows (55 lines
    ''' a page), then the totals of flxtot.
    ''' </summary>
    Private Sub PrintData()
        Dim detail As Boolean = (cmb_types.Text = "Detail")
        ' The name gets 10 fewer characters in Detail so the extra Opening and Balance columns
        ' fit. A Standard line is 9 + 40 + 12 + 1 + 12 = 74 characters.
        Dim nameWidth As Integer = If(detail, 30, 40)
        ' Both counters are reset so each print starts on page 1 with its own line count.
        nPrintPageCtr = 1
        nPageNo = 1
        oPrint = New MIVOTOR.DosPrint
        PrintHeader(detail)
        With flxtrbal
            For iRow As Integer = .Rows.Fixed To .Rows.Count - 1
                ' Hidden account rows of summary groups are skipped, so such a group prints as its
                ' single "ST" line.
                If Not .Rows(iRow).Visible Then Continue For
                Dim kind As String = .GetDataDisplay(iRow, bgrdCols.types).ToUpper
                If kind = "H" Then
                    oPrint.WriteLine(Class1.Padr(.GetDataDisplay(iRow, bgrdCols.AccName), 40), "B")
                Else
                    oPrint.WriteLine(Class1.Padr(.GetDataDisplay(iRow, bgrdCols.acode), 9) & Class1.Padr(.GetDataDisplay(iRow, bgrdCols.AccName), nameWidth) &
                                     If(detail, PrnAmt(.Item(iRow, bgrdCols.Opening)), "") & PrnAmt(.Item(iRow, bgrdCols.Debit)) & " " & PrnAmt(.Item(iRow, bgrdCols.Credit)) &
                                     If(detail, " " & PrnAmt(.Item(iRow, bgrdCols.Balance)), ""), If(kind = "D", "N", "B"))
                End If
                nPrintPageCtr += 1
                ' After 55 counted lines the page is ejected. The count restarts at 0 and
                ' PrintHeader adds 4, so later pages start at 4, while page 1 starts at 6 because
                ' of the company line.
                If nPrintPageCtr > 55 Then
                    nPageNo += 1
                    nPrintPageCtr = 0
                    oPrint.PageEject(-1)
                    PrintHeader(detail)
                End If
            Next
        End With
        ' The closing totals come from flxtot, not from the grid's Total row.
        oPrint.PrintLine("=", 80, "N")
        oPrint.WriteLine(Space(9 + nameWidth) & If(detail, PrnAmt(flxtot.Item(0, bgrdCols.Opening)), "") & PrnAmt(flxtot.Item(0, bgrdCols.Debit)) & " " & PrnAmt(flxtot.Item(0, bgrdCols.Credit)) &
                         If(detail, " " & PrnAmt(flxtot.Item(0, bgrdCols.Balance)), ""), "B")
        oPrint.PrintLine("=", 80, "N")
        oPrint.PageEject(0)
        oPrint.Print(True)
        MessageBox.Show("Print has been send to Queue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub PrintHeader(ByVal detail As Boolean)
        If nPageNo = 1 AndAlso DTBLE_COMPANY.Rows.Count > 0 Then
            oPrint.WriteLine(DTBLE_COMPANY.Rows(0)("CO_NAME").ToString.Trim, "BCM")
            nPrintPageCtr += 1
        End If
        oPrint.WriteLine("Trial Balance From : " & txtmak_FromDate.Text & " to " & txtmak_toDate.Text, "BC")
        ' The print date appears on page 1 only.
        oPrint.WriteLine("Page No  : " & nPageNo & If(nPageNo = 1, Space(40) & " Date " & Now.Date.ToString("dd-MM-yyyy"), ""), "N")
        If detail Then
            oPrint.WriteLine("CODE     ACCOUNT NAME                     OPENING     DEBIT       CREDIT      BALANCE", "N")
        Else
            oPrint.WriteLine("CODE     ACCOUNT NAME                               DEBIT       CREDIT      ", "N")
        End If
        oPrint.PrintLine("-", 80, "N")
        ' The 4 counts the title, page line, caption line and rule; the company line is counted
        ' separately above.
        nPrintPageCtr += 4
    End Sub

    Private Sub btn_export_Click(sender As Object, e As EventArgs) Handles btn_export.Click
        Using sfd As New SaveFileDialog()
            sfd.Filter = "Excel files (*.xls)|*.xls"
            sfd.RestoreDirectory = True
            If sfd.ShowDialog = DialogResult.OK AndAlso sfd.FileName <> "" Then
                ' IncludeFixedCells makes the five heading rows part of the exported sheet.
                flxtrbal.SaveExcel(sfd.FileName, "TB_EXP", FileFlags.IncludeFixedCells)
                MessageBox.Show("Exporting completed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub
#End Region

#Region "Buttons"
    Private Sub btn_Enter(sender As Object, e As EventArgs) Handles btn_Close.Enter, btn_OK.Enter, btn_Print.Enter, btn_cancel.Enter, btn_export.Enter, btn_load.Enter, btn_show.Enter
        ' The button that has focus shows red text; btn_Leave sets it back to black.
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Leave(sender As Object, e As EventArgs) Handles btn_Close.Leave, btn_OK.Leave, btn_Print.Leave, btn_cancel.Leave, btn_export.Leave, btn_load.Leave, btn_show.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub
#End Region

End Class
