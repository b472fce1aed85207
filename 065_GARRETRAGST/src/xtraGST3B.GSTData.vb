' Loads GST ledger figures for the chosen company and date range into the form's grids and text
' boxes. LoadGSTLedgerBalance is the entry point: it fills FLX_GSTBAL with per-account debit,
' credit and balance, then calls PropulateInputChart, PropulateOutputChart, Load3BData and
' SetGSTPayableBalance in that order. The id column it writes becomes shared state, because
' GetSelectedGSTAccountIDs reads it to build the account list that Load3BData and
' Get3BInterStateSupplyData filter on. The query methods also depend on _Companyid, which
' LoadGSTLedgerBalance sets. Most queries pass a WHERE fragment built from TXT_DT_FROM, TXT_DT_TO
' and _Companyid to a stored procedure through ST_WHERE, and errors are shown in a tagged message
' box rather than rethrown.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Returns True only when the balance query finds rows and the follow-up loads finish without
    ''' an exception; it returns False for no data or any caught error. The date parsing on the
    ''' declaration lines runs before the Try, so a bad date in either text box propagates to the
    ''' caller instead of being shown here.
    ''' </summary>
    Private Function LoadGSTLedgerBalance() As Boolean
        Dim bResult As Boolean = False
        Dim sSql As String = ""
        Dim dtBal As New DataTable
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim sToDate As String = DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Dim iRow As Integer = 0
        Dim sPayAcIDs As String = "0"
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Stores the company ID in the field _Companyid, which every other query in this file
            ' puts in its company filter, so it must be set before they run.
            _Companyid = CInt(_ComFunc.GetCompanyID(CMB_COMP.Text, _CONN, ""))
            PBAR.EditValue = 0
            ' Only BTN_LOAD is re-enabled in the Finally block; BTN_GENJV and BTN_FORM3B stay
            ' disabled here whatever the outcome.
            BTN_GENJV.Enabled = False
            BTN_FORM3B.Enabled = False
            BTN_LOAD.Enabled = False
            Me.Refresh()
            ' EditValue is read as a comma-separated ID string, and each piece is passed through
            ' CInt and back, so only integers reach the SQL; for example "12, 7" becomes "12,7". A
            ' non-numeric piece throws and ends in the Catch.
            If CMB_GSTPAYAC.Text.Trim().Length > 0 Then sPayAcIDs = String.Join(",", CStr(CMB_GSTPAYAC.EditValue).Split(","c).Select(Function(sID) CStr(CInt(sID))))
            ' Only accounts of type VATA are listed, and billid -100 entries are left out. Every
            ' checked payable account is excluded so its balance is not counted as tax. With no payable
            ' account chosen the filter is "not in (0)". HAVING (dr+cr)<>0 drops accounts with no
            ' movement in the range. bal is debit minus credit.
            sSql = "select accountmaster.trnasid as id,accountmaster.acname as account,sum(garretra.dramount) as dr,sum(garretra.cramount) as cr,sum(garretra.dramount)-sum(garretra.cramount) as bal from garretra left join accountmaster on (accountmaster.trnasid=garretra.actrnasid) where (accountmaster.ac_tr_type='VATA') and (garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.actrnasid not in (" & sPayAcIDs & ")) group by garretra.actrnasid having (dr+cr)<>0 order by accountmaster.acname;"
            dtBal = _ComFunc.GetData(sSql, _CONN, False)
            If dtBal.Rows.Count > 0 Then
                PBAR.Properties.Maximum = dtBal.Rows.Count
                With FLX_GSTBAL
                    ' Row 0 is not written; data goes to rows 1 to n, which is why the count is
                    ' one more than the result and iRow is raised before each write.
                    .Rows.Count = dtBal.Rows.Count + 1
                    .BeginUpdate()
                    For Each oRow As DataRow In dtBal.Rows
                        iRow += 1
                        .Item(iRow, _flxBal.ac) = oRow("account")
                        ' Amounts are stored as "0.00" text, which SetGSTBalanceTotal later reads
                        ' back with GetDataDisplay and Val. Val turns a DBNull or unparsable value
                        ' into 0.
                        .Item(iRow, _flxBal.dr) = Val(oRow("dr")).ToString("0.00")
                        .Item(iRow, _flxBal.cr) = Val(oRow("cr")).ToString("0.00")
                        .Item(iRow, _flxBal.bal) = Val(oRow("bal")).ToString("0.00")
                        ' The account id is kept in the grid so GetSelectedGSTAccountIDs can
                        ' rebuild the account filter from these rows.
                        .Item(iRow, _flxBal.id) = Val(oRow("id"))
                        PBAR.PerformStep()
                        ' DoEvents lets the progress bar and form repaint while the loop runs on
                        ' the UI thread.
                        Application.DoEvents()
                    Next
                    .EndUpdate()
                End With
                ' These calls come after the grid is filled because Load3BData takes its account
                ' list from the rows just written.
                PropulateInputChart()
                PropulateOutputChart()
                Load3BData()
                SetGSTPayableBalance()
                bResult = True
            Else
                XtraMessageBox.Show("There is no GST data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[LoadGSTLedgerBalance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' The cleanup runs on success, on no data and on error, so the cursor, progress bar
            ' and Load button are always restored.
            If Not IsNothing(dtBal) Then dtBal.Dispose()
            PBAR.EditValue = 0
            BTN_LOAD.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Sums every column from index 1 over all data rows of FLX_GSTBAL into row 0 of
    ''' FLX_GSTBAL_TOT, using Val so non-numeric text counts as 0. For example, bal cells of 150.00
    ''' and -40.00 give a total of 110.00, which is then copied to TXT_GST_AMT.
    ''' </summary>
    Private Sub SetGSTBalanceTotal()
        Dim dTotal As Double = 0
        Try
            With FLX_GSTBAL
                For iCol As Integer = 1 To .Cols.Count - 1
                    For iRow As Integer = 1 To .Rows.Count - 1
                        dTotal += Val(.GetDataDisplay(iRow, iCol))
                    Next
                    FLX_GSTBAL_TOT(0, iCol) = dTotal.ToString("0.00")
                    FLX_GSTBAL_TOT.Cols(iCol).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    ' The running total is reset per column; without this each column's total
                    ' would include all columns before it.
                    dTotal = 0
                Next
                TXT_GST_AMT.Text = Val(FLX_GSTBAL_TOT.GetDataDisplay(0, _flxBal.bal)).ToString("0.00")
                ' GetTotalPayBalance is called with True while _JVGenerated is False and with
                ' False once it is set.
                If Not _JVGenerated Then
                    TXT_GST_PAY.Text = GetTotalPayBalance(True).ToString("0.00")
                Else
                    TXT_GST_PAY.Text = GetTotalPayBalance(False).ToString("0.00")
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGSTBalanceTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the stored procedure GST_INP_CHART for the date and company range and turns each result
    ''' row into GSTTYPE/AMOUNT pairs. For each column named IGST, CGST, SGST or RCM (any case), it
    ''' adds one chart row, taking the label from that column and the amount from the matching _AMT
    ''' column. A result row with all four columns therefore yields four chart rows. On error, the
    ''' table built so far is still returned, with its two columns defined.
    ''' </summary>
    Private Function GetGSTInputData() As DataTable
        Dim dtData As New DataTable
        Dim dtChart As New DataTable("GSTINPCHART")
        Dim drNew As DataRow = Nothing
        Dim sWhere As String = ""
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim sToDate As String = DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Try
            ' This fragment begins with "and", while the fragments passed to Get3BData do not;
            ' each procedure receives its fragment exactly as written.
            sWhere = "and (garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) "
            dtChart.Columns.Add("GSTTYPE", GetType(String))
            dtChart.Columns.Add("AMOUNT", GetType(Double))
            Using da As New MySqlDataAdapter("GST_INP_CHART", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)
                da.Fill(dtData)
            End Using
            If dtData.Rows.Count > 0 Then
                For Each oRow As DataRow In dtData.Rows
                    ' Columns are matched by name, so the order the procedure returns them in sets
                    ' the order of the chart rows.
                    For Each oCol As DataColumn In dtData.Columns
                        Select Case oCol.ColumnName.ToUpper()
                            Case "IGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("IGST")
                                drNew("AMOUNT") = oRow("IGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "CGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("CGST")
                                drNew("AMOUNT") = oRow("CGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "SGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("SGST")
                                drNew("AMOUNT") = oRow("SGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "RCM"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("RCM")
                                drNew("AMOUNT") = oRow("RCM_AMT")
                                dtChart.Rows.Add(drNew)
                        End Select
                    Next
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTInputData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            drNew = Nothing
            If Not IsNothing(dtData) Then dtData.Dispose()
        End Try
        Return dtChart
    End Function

    ''' <summary>
    ''' Works the same way as GetGSTInputData but calls GST_OUT_CHART and names its result table
    ''' GSTOUTCHART.
    ''' </summary>
    Private Function GetGSTOutputData() As DataTable
        Dim dtData As New DataTable
        Dim dtChart As New DataTable("GSTOUTCHART")
        Dim drNew As DataRow = Nothing
        Dim sWhere As String = ""
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim sToDate As String = DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Try
            sWhere = "and (garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) "
            dtChart.Columns.Add("GSTTYPE", GetType(String))
            dtChart.Columns.Add("AMOUNT", GetType(Double))
            Using da As New MySqlDataAdapter("GST_OUT_CHART", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)
                da.Fill(dtData)
            End Using
            If dtData.Rows.Count > 0 Then
                For Each oRow As DataRow In dtData.Rows
                    For Each oCol As DataColumn In dtData.Columns
                        Select Case oCol.ColumnName.ToUpper()
                            Case "IGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("IGST")
                                drNew("AMOUNT") = oRow("IGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "CGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("CGST")
                                drNew("AMOUNT") = oRow("CGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "SGST"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("SGST")
                                drNew("AMOUNT") = oRow("SGST_AMT")
                                dtChart.Rows.Add(drNew)
                            Case "RCM"
                                drNew = dtChart.NewRow()
                                drNew("GSTTYPE") = oRow("RCM")
                                drNew("AMOUNT") = oRow("RCM_AMT")
                                dtChart.Rows.Add(drNew)
                        End Select
                    Next
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTOutputData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            drNew = Nothing
            If Not IsNothing(dtData) Then dtData.Dispose()
        End Try
        Return dtChart
    End Function

    ''' <summary>
    ''' Writes the balance (debit minus credit) of one payable account to TXT_PER_BAL. It sums from
    ''' the company period start up to the day before the From date. If the From date equals the
    ''' period start, the end date is not moved back, so only entries on that start day are summed.
    ''' </summary>
    Private Sub SetGSTPayableBalance()
        Dim sSql As String = ""
        Dim dtBal As New DataTable
        Dim sStartDate As String = _Verify.GetCompanyPediodStart(_Companyid, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim dtFrom As DateTime = DateTime.Parse(sFromDate)
        Try
            ' Example: with a From date on the 10th of a month that is not the period start, the
            ' sum runs through the 9th.
            If DateTime.Compare(DateTime.Parse(sStartDate), DateTime.Parse(sFromDate)) <> 0 Then dtFrom = DateAdd(DateInterval.Day, -1, dtFrom)
            sFromDate = dtFrom.ToString("yyyy/MM/dd")
            If CMB_GSTPAYAC.Text.Trim().Length > 0 Then
                ' A comma in the text means several accounts are checked; the balance is then
                ' shown as 0.00. With nothing selected, TXT_PER_BAL is left unchanged.
                If Not CMB_GSTPAYAC.Text.Contains(",") Then
                    ' ifnull turns the aggregate over zero matching rows into 0, so the query
                    ' returns a single row. There is no billid condition here, unlike the other
                    ' queries in this file.
                    sSql = "select ifnull(sum(dramount)-sum(cramount),0) as bal from garretra where (garretra.acdate between '" & sStartDate & "' and '" & sFromDate & "') and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.actrnasid=" & CStr(CInt(CMB_GSTPAYAC.EditValue)) & ");"
                    dtBal = _ComFunc.GetData(sSql, _CONN, False)
                    If dtBal.Rows.Count > 0 Then
                        TXT_PER_BAL.Text = Val(dtBal.Rows(0)("bal")).ToString("0.00")
                    Else
                        TXT_PER_BAL.Text = Val(0).ToString("0.00")
                    End If
                Else
                    TXT_PER_BAL.Text = Val(0).ToString("0.00")
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetGSTPayableBalance]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If Not IsNothing(dtBal) Then dtBal.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds FLX_3B in three blocks: OUTPUT GST, INPUT GST and RCM. Each block has a header row,
    ''' detail rows from one or more Get3BData calls written by FillGrid, and a block total;
    ''' Generate3BTotal runs last. iRow carries the next row position through GenerateHeader and
    ''' FillGrid.
    ''' </summary>
    Private Function Load3BData() As Boolean
        Dim bResult As Boolean = False
        Dim sWhere As String = ""
        Dim dtData As New DataTable
        Dim iRow As Integer = 0
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim sToDate As String = DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        ' The account list comes from FLX_GSTBAL, so the balance grid must be loaded before this
        ' runs.
        Dim sAccountIDs As String = GetSelectedGSTAccountIDs()
        Dim iOutputTotalRow As Integer = 0
        Try
            ' Column visibility follows the same checkbox that Get3BData sends to the procedure as
            ' ST_SHW_RATE.
            FLX_3B.Cols(_flx3B.gstperc).Visible = CHK_SHOW_RATE.Checked
            SetGridColumWidth()
            ' Setting the count to 1 removes every row after row 0, so each call starts from an
            ' empty grid.
            FLX_3B.Rows.Count = 1
            FLX_3B.BeginUpdate()

            iRow = GenerateHeader("OUTPUT GST")
            ' The conditions name billmaster and menumaster columns, so the query inside
            ' GST_3B_GRID must expose those tables. This query takes the non-RCM rows (rcm=0) for
            ' the listed menutype ranges.
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and ((garretra.menutype between 201 and 299) or (garretra.menutype between 701 and 799) or ((garretra.menutype between 901 and 999) and (menumaster.sw_gstr1='1'))) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=0) "
            dtData = Get3BData(sWhere)
            ' FillGrid runs only when rows exist, so iRow stays where GenerateHeader left it for
            ' an empty result.
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, False, "01", False, "")
            dtData.Reset()
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.menutype between 801 and 899) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=0) and (menumaster.sw_gstr1='1') "
            dtData = Get3BData(sWhere)
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, True, "01", False, "(INCOME)")
            ' The output total row index is kept because GenerateInputBlockTotal needs it.
            iOutputTotalRow = GenerateOutputBlockTotal()

            iRow = GenerateHeader("INPUT GST")
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and ((garretra.menutype between 101 and 199) or (garretra.menutype between 1101 and 1199) or (garretra.menutype between 4101 and 4199) or (garretra.menutype between 6101 and 6199) or (garretra.menutype between 601 and 699)) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=0) and (menumaster.sw_gstr1='0') "
            ' Index 1 limits to g2b_flg=1 and index 2 to g2b_flg=0; any other index adds no
            ' condition. The same filter is applied to all three input queries, but not to the
            ' output or RCM queries.
            Select Case CMB_FILTER.SelectedIndex
                Case 1
                    sWhere &= "and (billmaster.g2b_flg=1) "
                Case 2
                    sWhere &= "and (billmaster.g2b_flg=0) "
            End Select
            dtData = Get3BData(sWhere)
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, False, "02", False, "")
            dtData.Reset()
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.menutype between 801 and 899) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=0) and (menumaster.sw_gstr1='0') "
            Select Case CMB_FILTER.SelectedIndex
                Case 1
                    sWhere &= "and (billmaster.g2b_flg=1) "
                Case 2
                    sWhere &= "and (billmaster.g2b_flg=0) "
            End Select
            dtData = Get3BData(sWhere)
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, True, "02", True, "")
            dtData.Reset()
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.menutype between 901 and 999) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=0) and (menumaster.sw_gstr1='0') "
            Select Case CMB_FILTER.SelectedIndex
                Case 1
                    sWhere &= "and (billmaster.g2b_flg=1) "
                Case 2
                    sWhere &= "and (billmaster.g2b_flg=0) "
            End Select
            dtData = Get3BData(sWhere)
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, True, "02", False, "(EXPENSES)")
            GenerateInputBlockTotal(iOutputTotalRow)

            iRow = GenerateHeader("RCM")
            ' The header row is saved before FillGrid moves iRow, so GenerateRCMBlockTotal gets
            ' the block's starting row.
            Dim iRcmHeaderRow As Integer = iRow
            dtData.Reset()
            ' The RCM block has no menutype or sw_gstr1 condition; it takes every rcm=1 row for
            ' the listed accounts.
            sWhere = "(garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.actrnasid in (" & sAccountIDs & ")) and (billmaster.rcm=1) "
            dtData = Get3BData(sWhere)
            If dtData.Rows.Count > 0 Then iRow = FillGrid(dtData, iRow, True, "03", False, "")
            GenerateRCMBlockTotal(iRcmHeaderRow)
            Generate3BTotal()
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[Load3BData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            ' EndUpdate is in the Finally block so the grid resumes drawing even after an error
            ' partway through the blocks.
            FLX_3B.EndUpdate()
            If Not IsNothing(dtData) Then dtData.Dispose()
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Runs GST_3B_GRID with the given fragment, _AcYear, a period string built as _COFromDate, a
    ''' hyphen and _COToDate, and a "1"/"0" show-rate flag. On error it shows a message and returns
    ''' an empty table, so the caller's row-count check skips that block.
    ''' </summary>
    Private Function Get3BData(sWhere As String) As DataTable
        Dim dtData As New DataTable
        Try
            Using da As New MySqlDataAdapter("GST_3B_GRID", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)
                da.SelectCommand.Parameters.AddWithValue("ST_YEAR", _AcYear)
                da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _COFromDate & "-" & _COToDate)
                da.SelectCommand.Parameters.AddWithValue("ST_SHW_RATE", IIf(CHK_SHOW_RATE.Checked, "1", "0"))
                da.Fill(dtData)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[Load3BData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return dtData
    End Function

    ''' <summary>
    ''' Passes the date, company and account fragment (starting with "and") to GST_3B_INTR_SUPPLY
    ''' and returns the rows in a table named INTR_SUPPLY. On error the table is returned empty.
    ''' </summary>
    Private Function Get3BInterStateSupplyData() As DataTable
        Dim dtData As New DataTable("INTR_SUPPLY")
        Dim sWhere As String = ""
        Dim sFromDate As String = DateTime.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim sToDate As String = DateTime.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Dim sAccountIDs As String = GetSelectedGSTAccountIDs()
        Try
            sWhere = "and (garretra.acdate between '" & sFromDate & "' and '" & sToDate & "') and (garretra.billid<>-100) and (garretra.companyid in (" & CStr(_Companyid) & ")) and (garretra.actrnasid in (" & sAccountIDs & ")) "
            Using da As New MySqlDataAdapter("GST_3B_INTR_SUPPLY", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)
                da.Fill(dtData)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[Get3BInterStateSupplyData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return dtData
    End Function

    ''' <summary>
    ''' Joins the id column of every data row in FLX_GSTBAL into a list such as "5,9,12" for SQL IN
    ''' clauses. CLng(Val()) drops any decimal text, so only whole numbers are joined.
    ''' </summary>
    Private Function GetSelectedGSTAccountIDs() As String
        Dim sIDs As String = ""
        Try
            With FLX_GSTBAL
                For iRow As Integer = 1 To .Rows.Count - 1
                    sIDs = sIDs & CStr(CLng(Val(.GetDataDisplay(iRow, _flxBal.id)))) & ","
                Next
            End With
            ' Mid keeps all but the last character, removing the comma added after the final ID.
            sIDs = Mid(sIDs, 1, sIDs.Length - 1)
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedGSTAccountIDs]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Return sIDs
    End Function
End Class
