' Builds the trial balance in flxtrbal from ledger sums that SQL queries group per account (ACID)
' with their account and group names. The filter grid flx_filters decides, per group, whether the
' group is listed and whether only its total shows. LoadTrToGrd writes a group's header and
' account rows. SetSubTotal closes the group with a total, SetGrndTotal sums the account rows into
' flxtot, and SetComapnyHead then inserts heading rows and copies the totals from flxtot, so it
' must run last. The types column tags rows "H", "D" or "ST", and both summing methods count only
' "D" rows. Many methods catch errors and report them through Exceptions instead of rethrowing.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

' The members the trbalfrm pieces call but that did not ship with them: the account and opening
' queries on the year table garretra, the group filters, the grid fill and totals, and the company
' heading (the same work as the agency trial balance of part 059 does on garretra_agency).
Partial Public Class trbalfrm

    ''' <summary>
    ''' The common error report: it shows the caller's label and the exception text in a warning
    ''' box, and the caller then carries on with whatever result it already had.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Fills DTBLE_OPENING with one opening balance (debits minus credits) per account. The
    ''' account-id overload below reads only this table, so this method must run first. Fill adds
    ''' rows to whatever the table already holds.
    ''' </summary>
    Private Sub GetOpeningBalance()
        Dim Query As String = ""
        ' The text before the first hyphen of sAcYear is taken as the year in which the financial
        ' year starts on 1 April.
        Dim y() As String = sAcYear.Split("-")

        Dim fromdt As DateTime = DateTime.Parse("01/04/" & y(0))
        Dim opendtTo As DateTime
        Dim RefAcFrom As Integer
        Dim RefAcTo As Integer

        Try
            ' Case choice. If the from-date is on or before the year start, only entries whose
            ' RefAcTrnasID is exactly -1, dated up to the year start, are summed, giving the
            ' year's opening entries. Otherwise RefAcTrnasID may run from -1 to 50000000 and dates
            ' run to the day before the from-date, so the year's postings before the period join
            ' the opening.
            If DateTime.Compare(fromdt, DateTime.Parse(txtmak_FromDate.Text)) >= 0 Then
                ' show the financial year opening
                RefAcFrom = -1
                RefAcTo = -1
                opendtTo = fromdt
            Else
                ' show the current financial opening
                RefAcFrom = -1
                RefAcTo = 50000000
                ' Example: a from-date ten days after the year start gives a cut-off nine days
                ' after it.
                opendtTo = DateAdd(DateInterval.Day, -1, DateTime.Parse(txtmak_FromDate.Text))
            End If

            ' The LEFT JOINs keep entries whose account or group row is gone; IFNULL turns the
            ' missing fields into placeholder text or zero, so such entries still appear, for
            ' example under "GROUP NOT FOUND".
            Query = "SELECT " & _
                    "IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND') AS ACGROUP, " & _
                    "IFNULL(acgroupmaster.`schedule`,'00') AS ACGROUPSCH, " & _
                    "IFNULL(acgroupmaster.AcGpType,0) AS ACGROUPTYPE, " & _
                    "IFNULL(accountmaster.AcName, 'ACCOUNT NOT FOUND') AS ACCOUNT, " & _
                    "IFNULL(accountmaster.accode, SPACE(1)) AS ACCODE, " & _
                    "IFNULL(accountmaster.acpan, SPACE(1)) AS PAN, " & _
                    "IFNULL(accountmaster.cityname, SPACE(1)) AS CITY, " & _
                    "IFNULL(accountmaster.mobile, SPACE(1)) AS MOBILE, " & _
                    "IFNULL(accountmaster.actype, 0) AS ACTYPE, " & _
                    "IFNULL((SUM(garretra.DrAmount) - SUM(garretra.CrAmount)), 0) AS OP_BAL, " & _
                    "IFNULL(acgroupmaster.TrnasID, 0) AS ACGROUPID," & _
                    "garretra.`AcTrnasID` AS ACID " & _
                    "FROM garretra LEFT OUTER JOIN " & _
                    "`accountmaster` ON (garretra.AcTrnasID = `accountmaster`.TrnasID) LEFT OUTER JOIN " & _
                    "`acgroupmaster` ON (`accountmaster`.AcTypeGrpID = `acgroupmaster`.TrnasID) " & _
                    "WHERE (garretra.CompanyID IN(" & COMPANY_IDS & ")) AND " & _
                    "(garretra.AcDate BETWEEN '" & fromdt.ToString("yyyy/MM/dd") & "' AND '" & opendtTo.ToString("yyyy/MM/dd") & "') AND " & _
                    "(garretra.RefAcTrnasID BETWEEN " & RefAcFrom & " AND " & RefAcTo & ") "
            ' Grouping by ACID yields one row per account, summed over every matching entry.
            ' Ordering by ACID keeps the rows in account-id order.
            Query &= "GROUP BY ACID " & _
                    "ORDER BY ACID;"

            ' Using disposes the adapter. Fill opens conn itself when it is closed and closes it
            ' again afterwards.
            Using adapter As New MySqlDataAdapter(Query, conn)
                adapter.Fill(DTBLE_OPENING)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBalance : Construction 1")
        Finally
            y = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns this account's rows from DTBLE_OPENING: an empty array when none match, or Nothing
    ''' when the table is empty or Select fails. Callers must therefore test for Nothing as well as
    ''' for zero length.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal pacid As Integer) As DataRow()
        Dim orows() As DataRow = Nothing
        Try
            If (DTBLE_OPENING.Rows.Count > 0) Then
                orows = DTBLE_OPENING.Select("ACID=" & pacid)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBalance : Construction 2")
        End Try

        Return orows
    End Function

    ''' <summary>
    ''' Uses the same joins as the opening query but sums debits and credits separately over the
    ''' period, with PBAL as their difference. Entries with BillID -100 are left out. The ORDER BY
    ''' on group type, schedule and account name sets the order in which groups and accounts come.
    ''' On failure the table is returned as far as it was filled.
    ''' </summary>
    Private Function GetAccountBalance(ByVal companyid As Int32, ByVal fromdt As DateTime, ByVal todt As DateTime, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim DTBLE As New DataTable
        Dim Query As String = "SELECT " & _
                "IFNULL(acgroupmaster.AcGpName,'GROUP NOT FOUND') AS ACGROUP, " & _
                "IFNULL(acgroupmaster.`schedule`,'00') AS ACGROUPSCH, " & _
                "IFNULL(acgroupmaster.AcGpType,0) AS ACGROUPTYPE, " & _
                "IFNULL(accountmaster.AcName, 'ACCOUNT NOT FOUND') AS ACCOUNT, " & _
                "IFNULL(accountmaster.accode, SPACE(1)) AS ACCODE, " & _
                "IFNULL(accountmaster.acpan, SPACE(1)) AS PAN, " & _
                "IFNULL(accountmaster.cityname, SPACE(1)) AS CITY, " & _
                "IFNULL(accountmaster.mobile, SPACE(1)) AS MOBILE, " & _
                "IFNULL(accountmaster.actype, 0) AS ACTYPE, " & _
                "IFNULL(SUM(garretra.DrAmount), 0) AS DRBAL," & _
                "IFNULL(SUM(garretra.CrAmount), 0) AS CRBAL, " & _
                "IFNULL(SUM(garretra.DrAmount), 0) - IFNULL(SUM(garretra.CrAmount), 0) AS PBAL," & _
                "garretra.AcTrnasID AS ACID, " & _
                "IFNULL(acgroupmaster.TrnasID, 0) AS ACGROUPID " & _
                "FROM garretra LEFT OUTER JOIN " & _
                "accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) LEFT OUTER JOIN " & _
                "acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) " & _
                "WHERE (garretra.CompanyID IN(" & COMPANY_IDS & ")) AND " & _
                "(garretra.BillID <> -100) AND " & _
                "(garretra.AcDate BETWEEN '" & fromdt.ToString("yyyy/MM/dd") & "' AND '" & todt.ToString("yyyy/MM/dd") & "') " & _
                "GROUP BY ACID ORDER BY ACGROUPTYPE,ACGROUPSCH,ACCOUNT;"

        Try
            Using adapter As New MySqlDataAdapter(Query, mysqlconn)
                adapter.Fill(DTBLE)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountBalance")
        End Try

        Return DTBLE
    End Function

    Private Function CheckGroupExisted(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                ' FindRow searches from row 1, past the header row, in the group column. The match
                ' ignores case, must cover the whole cell and does not wrap; a miss returns a
                ' negative row, so the test row > 0 means found.
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then result = True
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupExisted")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' True only when the group's Show cell reads "YES" in any letter case. A group missing from
    ''' flx_filters gives False and is treated as hidden.
    ''' </summary>
    Private Function CheckGroupVisibility(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then
                    If (.GetDataDisplay(row, filtercol.show).ToUpper = "YES") Then result = True
                End If
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupVisibility")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' A group missing from flx_filters gives False here, so its accounts are shown row by row.
    ''' </summary>
    Private Function CheckGroupShowSummery(ByVal pGroupName As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim row As Integer
            With flx_filters
                row = .FindRow(pGroupName, 1, filtercol.acgroup, False, True, False)
                If (row > 0) Then
                    ' Matches the "SUMMARY" text exactly as LoadGroups stores it.
                    If (.GetDataDisplay(row, filtercol.summery).ToUpper = "SUMMARY") Then result = True
                End If
            End With
            row = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CheckGroupShowSummery")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Gives AccName the width left over by the other visible columns, less a 20-pixel margin.
    ''' Example: a grid 900 wide with 600 taken by other columns leaves AccName 280. Every column's
    ''' width and visibility is then copied to flxtot so the totals line up, which assumes flxtot
    ''' has no more columns than flxtrbal. Layout errors are swallowed.
    ''' </summary>
    Private Sub SetColWidth()
        Try
            Dim tWidth As Integer = 0
            For i As Integer = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(i).Visible = True Then
                    If flxtrbal.Cols(i).Index <> bgrdCols.AccName Then tWidth += flxtrbal.Cols(i).Width
                End If
            Next
            flxtrbal.Cols(bgrdCols.AccName).Width = flxtrbal.Width - tWidth - 20
            For ix As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(ix).Width = flxtrbal.Cols(ix).Width
                flxtot.Cols(ix).Visible = flxtrbal.Cols(ix).Visible
            Next
            flxtot.Cols(bgrdCols.AccName).Width = flxtrbal.Cols(bgrdCols.AccName).Width
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Skips row 0 and any row whose type is not "D", so header and subtotal rows never reach the
    ''' account step.
    ''' </summary>
    Private Sub LoadLedger(ByVal mRow As Integer)
        If flxtrbal.Rows.Count <= 1 Then Exit Sub

        If mRow <= 0 Then Exit Sub
        With flxtrbal
            If .GetDataDisplay(mRow, bgrdCols.types) = "D" Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    Me.Cursor = Cursors.Default
                Catch ex As Exception
                    MessageBox.Show("Invalid account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides the panel, label and bar together and clears lbl_names. DoEvents lets the
    ''' form repaint before the long work goes on.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_proce.Visible = Shows
        lbl_promsg.Visible = Shows
        probar.Visible = Shows
        lbl_promsg.Text = ProText
        lbl_names.Text = ""
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A group is listed in the Standard view (0) only if one of its accounts has a closing balance,
    ''' and in the Opening Balance view (1) only if one has an opening balance.
    ''' </summary>
    Private Function CheckGroupTotal(ByVal pGroupName As String, ByVal type As Integer) As Boolean
        ' Apostrophes are doubled so that a group name containing one still forms a valid Select
        ' filter. The method returns at the first account with a nonzero balance. Rounding to 2
        ' places makes residues such as 0.004 count as zero.
        For Each r As DataRow In DTBLE_TRIAL.Select("ACGROUP='" & pGroupName.Replace("'", "''") & "'")
            If type = 1 Then
                If Math.Round(Val(r("OPBAL")), 2) <> 0 Then Return True
            Else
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
            ' The group title goes into every column up to AccName so that, with AllowMerging on,
            ' those cells merge into one title.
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
            grpHeadRow = nRow
            StartRow = nRow + 1
            For Each r As DataRow In dRow
                opBal = Val(r("OPBAL")) : drBal = Val(r("DRBAL")) : crBal = Val(r("CRBAL"))
                clBal = opBal + drBal - crBal
                ' Standard skips accounts whose closing balance is zero, Opening Balance skips
                ' those whose opening is zero, and Detail keeps all. Example: opening 100, debit
                ' 50 and credit 150 close at 0, so the account is skipped in Standard but listed
                ' in Opening Balance.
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
                    ' The signed amount picks its side. Example: a closing balance of -250 writes
                    ' Debit 0 and Credit 250.
                    amt = If(type = 0, clBal, opBal)
                    .Item(nRow, bgrdCols.Debit) = Format(If(amt > 0, amt, 0), COMPANY_DESIMALS_FORMAT)
                    .Item(nRow, bgrdCols.Credit) = Format(If(amt < 0, -amt, 0), COMPANY_DESIMALS_FORMAT)
                End If
                ' A summary group's rows are hidden, not removed, so SetSubTotal still sums them
                ' into the header row.
                .Rows(nRow).Visible = Not SUMMERY
            Next
            ' When no account row was added, nRow is still the header row, so EndRow is less than
            ' StartRow and SetSubTotal's inner loop sums nothing.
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
            ' A summary group has no visible account rows, so its totals go into its header row
            ' instead of a new row.
            nSubTotalRow = If(SUMMERY, acGropHeadRow, .Rows.Add().Index)
            For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                If .Cols(j).Visible Then
                    sum = 0
                    For i As Integer = pStartRow To pEndRow
                        ' The sum re-reads each cell's formatted text through Val and skips any
                        ' row in the range that is not "D".
                        If .GetDataDisplay(i, bgrdCols.types) = "D" Then sum += Val(.GetDataDisplay(i, j))
                    Next
                    .Item(nSubTotalRow, j) = Format(sum, COMPANY_DESIMALS_FORMAT)
                End If
            Next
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
        ' The array is sized up to the Balance index so that column indexes can be used directly;
        ' the slots below Opening stay unused.
        Dim tot(bgrdCols.Balance) As Double
        With flxtrbal
            For i As Integer = 1 To .Rows.Count - 1
                ' Row visibility is not checked, so the hidden account rows of summary groups
                ' still count, while "H" and "ST" rows are skipped.
                If .GetDataDisplay(i, bgrdCols.types).Trim.ToUpper = "D" Then
                    For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                        If .Cols(j).Visible Then tot(j) += Val(.GetDataDisplay(i, j))
                    Next
                End If
            Next
            For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                ' Hidden columns get Nothing, so flxtot shows no stale total under them.
                flxtot.Item(0, j) = If(.Cols(j).Visible, Format(tot(j), COMPANY_DESIMALS_FORMAT), Nothing)
            Next
        End With
        ' Opening plus debit minus credit must net to zero; a hidden column adds 0. Example:
        ' debits of 5000 against credits of 5000, with Opening hidden, give 0 and "Tallied".
        Dim diff As Double = Math.Round(tot(bgrdCols.Opening) + tot(bgrdCols.Debit) - tot(bgrdCols.Credit), 2)
        If diff = 0 Then
            flxtot.Item(0, bgrdCols.AccName) = "Trial Balance Tallied"
        Else
            flxtot.Item(0, bgrdCols.AccName) = "Trial Balance Difference of " & Format(diff, COMPANY_DESIMALS_FORMAT)
        End If
    End Sub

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
            heads.Add("") : heads.Add("")
        End If
        heads.Add("TRIAL BALANCE")
        heads.Add("From " & txtmak_FromDate.Text & " to " & txtmak_toDate.Text)
        Try
            With flxtrbal
                ' Inserting five rows at the top moves every existing row down by five, so row
                ' numbers kept from LoadTrToGrd no longer hold. Subtotals and totals must be done
                ' before this runs.
                .Rows.InsertRange(0, 5)
                For nRow As Integer = 0 To 3
                    For j As Integer = 0 To .Cols.Count - 1
                        ' Setting the cell style's DataType to String lets the heading text go
                        ' into every column regardless of that column's own type.
                        .GetCellRange(nRow, j).StyleNew.DataType = GetType(String)
                        .Item(nRow, j) = heads(nRow)
                    Next
                    .GetCellRange(nRow, 0, nRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    ' Row 0, the company name, is 16-point bold; row 1, the address, is regular;
                    ' the title and period rows are 10-point bold.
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
                ' Making the five heading rows fixed keeps them at the top while the grid scrolls.
                .Rows.Fixed = 5
                Dim nTot As Integer = .Rows.Add().Index
                .Item(nTot, bgrdCols.AccName) = "Total"
                For j As Integer = bgrdCols.Opening To bgrdCols.Balance
                    ' The Total row copies flxtot's displayed text, so SetGrndTotal must already
                    ' have filled flxtot or these cells stay blank.
                    .Item(nTot, j) = flxtot.GetDataDisplay(0, j)
                Next
                .GetCellRange(nTot, 0, nTot, .Cols.Count - 1).StyleNew.Font = New Font(.Font.FontFamily, 10, FontStyle.Bold)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetComapnyHead")
        End Try
    End Sub

End Class
