' Turns the form's criteria into SQL fragments, runs the AG_LEDGER stored procedure with them, and
' draws the result into flxLedger as a formatted ledger. GetLedgerData builds a WHERE clause for
' the account, reference, company, tally state and entry types, an ORDER BY clause for the
' grouping, and a HAVING clause from up to two user conditions plus SetLimit's auditor limit.
' SetLedgerData then reads the already filled _reportTble and writes, for each account, a header
' row, then either grouped sections or plain detail rows, then a party subtotal, and finally a
' grand total. SetAccountHeader and SetHeader each append one row and pass its index back through
' their ByRef start and end arguments, so each later helper appends below what the earlier one
' wrote.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports GARRETRA.Printer

Partial Public Class xtraLedger
    Inherits XtraForm

    ''' <summary>
    ''' With ColPopulate set, the grouping order and both user conditions are skipped, so the
    ''' default date and bill order and the auditor limit are all that apply. On any error a message
    ''' is shown and the table is returned as filled so far, possibly empty.
    ''' </summary>
    Public Function GetLedgerData(ColPopulate As Boolean) As DataTable
        Dim _table As New DataTable
        Dim _Period As String = TXT_FRM_DT.Text + " to " + TXT_TO_DT.Text
        Dim _having As String = " having (1=1) "
        Dim _where As String = ""
        Dim _Alredywhere As Boolean = False
        ' lpad pads bill or cheque numbers to 20 characters with zeros, so numeric values sort by
        ' size: "7" sorts before "12".
        Dim _Orderby As String = " order by trn_dt,lpad(bil_chqno,20,'0') "
        Dim AcID As String = TXT_ACCOUNT.Tag

        Try
            ' With the group box checked, every account id in the party's group goes into an IN
            ' list instead of the single id.
            If CHK_AC_GRP.Checked = True Then
                AcID = _COMN_FUNC.GetPartyGroupIDs(Val(TXT_ACCOUNT.Tag), _CONN)
                _where = " where (garretra_agency.AcTrnasID IN (" + AcID + ")) "
            Else
                If Val(TXT_ACCOUNT.Tag) = 0 Then
                    ' An unset account (Tag 0) gives a condition no row can meet, so the result is
                    ' empty rather than unfiltered.
                    _where = " where (1=-1) "
                Else
                    _where = " where (garretra_agency.AcTrnasID=" & Val(TXT_ACCOUNT.Tag) & ") "
                End If
            End If

            ' The reference filter is added only when a reference id above zero is chosen. It uses
            ' the same single-id or group rule as the account.
            If Val(TXT_REFERENCE.Tag) > 0 Then
                If CHK_REFAC_GRP.Checked = True Then
                    _where &= " AND (garretra_agency.RefAcTrnasID IN (" + _COMN_FUNC.GetPartyGroupIDs(Val(TXT_REFERENCE.Tag), _CONN) + ")) "
                Else
                    _where &= " AND (garretra_agency.RefAcTrnasID=" & Val(TXT_REFERENCE.Tag) & ") "
                End If
            End If
            ' The company filter is added only while the company checklist shows some text.
            ' EditValue supplies the comma-separated list for IN.
            _where &= IIf(CHK_CMB_COMP.Text.Trim.Length > 0, " and (garretra_agency.CompanyID in (" & CHK_CMB_COMP.EditValue & ")) ", "")
            ' Index 0 adds no condition, so tallied and untallied rows are both returned.
            Select Case CMB_TYPE.SelectedIndex
                Case 0 'ALL
                Case 1 'Tallied
                    _where &= " and (`garretra_agency`.`Tallied`='1') "
                Case 2 'Not Tallied
                    _where &= " and (`garretra_agency`.`Tallied`='0') "
            End Select
            If CHK_ETYPES.Text.Trim.Length > 0 Then
                _where &= " and (garretra_agency.alcode in (" & CHK_ETYPES.EditValue & ")) "
            End If

            If ColPopulate = False Then
                If CMB_GRP_ON.Text <> "NONE" Then
                    If CMB_GRP_ON.Text = "SLIPNO" Then
                        ' Slip numbers are padded to 50 characters so they sort numerically, with
                        ' date and ledger id breaking ties.
                        _Orderby = "ORDER BY lpad(SLIPNO,50,'0'),TRN_DT,LEDGR_ID "
                    Else
                        If CMB_GRP_ON.Text <> "MONTHS" Then
                            _Orderby = "ORDER BY " & CMB_GRP_ON.Text & ""
                        Else
                            _Orderby = "ORDER BY MONTH_HEADER"
                        End If
                    End If
                End If
                ' _having starts as (1=1), so the first condition can always be joined with AND.
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS" : _having &= " AND (" & CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE" : _having &= " AND (" & CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "') "
                        ' The date text is re-formatted to yyyy/MM/dd before comparison. Text that
                        ' Date.Parse rejects throws, and the outer Catch returns an empty table.
                        Case "DATE COMPARE" : _having &= " AND (" & CMB_COND_FLDS1.Text & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH" : _having &= " AND (" & CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH" : _having &= " AND (" & CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "') "
                        ' For any other type, the combo's text is placed between field and value
                        ' as the operator. For example ">" with "100" gives (field>100); Val turns
                        ' non-numeric text into 0.
                        Case Else : _having &= " AND (" & CMB_COND_FLDS1.Text & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If
                ' The second condition is joined to what is already in _having by the operator
                ' chosen in CMB_COND_OPERATR.
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS" : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE" : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE" : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH" : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "%') "
                        Case "END WITH" : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "') "
                        Case Else : _having &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                    End Select
                End If
            End If
            ' The auditor limit is appended last, after both user conditions.
            _having &= SetLimit()
            Using AdaptSales As New MySqlDataAdapter("AG_LEDGER", _CONN)
                AdaptSales.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The command timeout reuses the connection's timeout value.
                AdaptSales.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' Both dates are parsed from the text boxes and sent as yyyy/MM/dd strings. An
                ' unparsable date throws before Fill runs.
                AdaptSales.SelectCommand.Parameters.AddWithValue("pFRMDT", Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd"))
                AdaptSales.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd"))
                AdaptSales.SelectCommand.Parameters.AddWithValue("pACID", Val(TXT_ACCOUNT.Tag))
                AdaptSales.SelectCommand.Parameters.AddWithValue("pCOID", CHK_CMB_COMP.EditValue)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pHAVING", _having)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pPERRIOD", _Period)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pTITLE", TXT_REP_TITLE.Text.Trim.ToUpper)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pWHERE", _where)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pORDERBY", _Orderby)
                AdaptSales.SelectCommand.Parameters.AddWithValue("pREFAC", Val(TXT_REFERENCE.Tag))
                AdaptSales.Fill(_table)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetLedgerData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _table
    End Function

    ''' <summary>
    ''' Returns an extra HAVING term only for auditor users, and an empty string for everyone else.
    ''' The term keeps rows with a non-zero RECD_AMT or with DAYS no greater than the configured
    ''' count. With a count of 30, a row with RECD_AMT 0 and DAYS 45 is dropped. If the check or the
    ''' config read throws, a message is shown and the empty string is returned.
    ''' </summary>
    Private Function SetLimit() As String
        Dim _str As String = ""
        Dim _cfg As ConfigReader
        Dim _days As String = ""
        Try
            If _COMN_FUNC.IsUserIsAuditor(_USERID, _CONN) = True Then
                _cfg = New ConfigReader
                _days = _cfg.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.DisplayEntryDays, _CONN, 0)
                _str = " and (RECD_AMT<>0 or DAYS<=" & _days & ")"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetLimit]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _cfg = Nothing
        End Try
        Return _str
    End Function

    ''' <summary>
    ''' Rebuilds the grid from _reportTble, which must already hold the loaded rows. Returns True
    ''' only when every account was written and GrandTotal ran. A False result from a header, detail
    ''' or subtotal helper leaves through Exit Function with the result still False. The Finally
    ''' block still ends the grid update.
    ''' </summary>
    Private Function SetLedgerData() As Boolean
        Dim _returnValue As Boolean = False
        Dim _tmpIndex As Integer = 0
        Dim _dataHeadertable As DataTable
        Dim _dataTable As DataTable
        Dim _startrowIndex As Integer
        Dim _endrowIndex As Integer
        Dim _filterRow() As DataRow
        Try
            _startrowIndex = 0
            _endrowIndex = 0
            With flxLedger
                .EndUpdate()
                .BeginUpdate()
                ' Keeping one row leaves only the fixed header row and removes the rows of the
                ' previous load.
                .Rows.Count = 1
                ' Distinct account headers give one pass per account, with the account name and
                ' joined address used as its header text.
                _dataHeadertable = _reportTble.DefaultView.ToTable(True, "AC_HEADER", "ACCOUNT", "AC_ADD_JOINED")

                For Each dr As DataRow In _dataHeadertable.Rows
                    ' Single quotes are doubled so the value can sit inside the quoted literal of
                    ' the DataTable.Select filter.
                    _filterRow = _reportTble.Select("AC_HEADER='" & dr("AC_HEADER").ToString.Replace("'", "''") & "'")
                    If _filterRow.Length > 0 Then
                        If SetAccountHeader(_startrowIndex, _endrowIndex, dr("ACCOUNT").ToString & vbNewLine & dr("AC_ADD_JOINED").ToString) = True Then
                            If CMB_GRP_ON.Text <> "NONE" Then
                                ' The distinct group values are taken from the whole table, not
                                ' just this account. The filter below therefore skips any value
                                ' the current account does not have.
                                _dataTable = _reportTble.DefaultView.ToTable(True, CMB_GRP_ON.Text)
                                For Each tdr As DataRow In _dataTable.Rows
                                    _filterRow = _reportTble.Select("AC_HEADER='" & dr("AC_HEADER").ToString.Replace("'", "''") & "' AND " & CMB_GRP_ON.Text & "='" & tdr(CMB_GRP_ON.Text).ToString.Replace("'", "''") & "'")
                                    If _filterRow.Length > 0 Then
                                        If SetHeader(_startrowIndex, _endrowIndex, tdr(CMB_GRP_ON.Text)) = False Then Exit Function
                                        ' Each helper sets _endrowIndex to the last row it wrote.
                                        ' Copying it into _startrowIndex makes the next helper
                                        ' append below it.
                                        _startrowIndex = _endrowIndex
                                        If SetLedgerDetail(_startrowIndex, _endrowIndex, _filterRow, _reportTble) = False Then Exit Function
                                        _startrowIndex = _endrowIndex
                                        If SetSubTotal(_startrowIndex, _endrowIndex, CMB_GRP_ON.Text, tdr(CMB_GRP_ON.Text), dr("AC_HEADER")) = False Then Exit Function
                                    End If
                                Next
                            Else
                                ' Without grouping, all detail rows are added at once and filled
                                ' from the row after the account header. _endrowIndex is not
                                ' advanced on this path.
                                _tmpIndex = _startrowIndex
                                _filterRow = _reportTble.Select("AC_HEADER='" & dr("AC_HEADER").ToString.Replace("'", "''") & "'")
                                .Rows.Add(_filterRow.Length)
                                For rI = 0 To _filterRow.Length - 1
                                    _tmpIndex += 1
                                    ' The taller row leaves room for the second line that REFAC
                                    ' can carry.
                                    .Rows(_tmpIndex).Height = 38
                                    For Each st As DataColumn In _reportTble.Columns
                                        Select Case st.ColumnName.ToUpper
                                            Case "TALLY"
                                                If Val(_filterRow(rI)("TALLY")) = 1 Then
                                                    .SetCellCheck(_tmpIndex, .Cols(st.ColumnName).Index, CheckEnum.Checked)
                                                Else
                                                    .SetCellCheck(_tmpIndex, .Cols(st.ColumnName).Index, CheckEnum.Unchecked)
                                                End If
                                            Case "REFAC"
                                                If _filterRow(rI)("REMARK").ToString.Trim.Length > 0 Then
                                                    ' When a remark exists, it goes on a second line
                                                    ' under the reference account, in proper case.
                                                    .Item(_tmpIndex, .Cols(st.ColumnName).Index) = _filterRow(rI)(st.ColumnName) & vbNewLine & StrConv(_filterRow(rI)("REMARK"), VbStrConv.ProperCase)
                                                Else
                                                    .Item(_tmpIndex, .Cols(st.ColumnName).Index) = _filterRow(rI)(st.ColumnName)
                                                End If
                                            Case "DRAMT", "CRAMT", "BALANCE"
                                                ' Amounts are shown with two decimals: 1234.5
                                                ' becomes "1234.50".
                                                .Item(_tmpIndex, .Cols(st.ColumnName).Index) = Val(_filterRow(rI)(st.ColumnName)).ToString("0.00")
                                                .Cols(.Cols(st.ColumnName).Index).StyleNew.TextAlign = TextAlignEnum.RightCenter
                                            Case "TRN_DT", "ENRTYDATE"
                                                ' Dates from the table are re-written as dd/MM/yyyy
                                                ' for display.
                                                .Item(_tmpIndex, .Cols(st.ColumnName).Index) = Date.Parse(_filterRow(rI)(st.ColumnName)).ToString("dd/MM/yyyy")
                                            Case Else : .Item(_tmpIndex, st.ColumnName) = _filterRow(rI)(st.ColumnName)
                                        End Select
                                        ' TYPES marks the row kind, as HEAD does for header rows.
                                        .Item(_tmpIndex, "TYPES") = "DETAIL"
                                    Next
                                Next
                            End If
                            ' Every account gets a party subtotal after its detail or grouped
                            ' sections, whichever path was taken.
                            SetPartySubTotal(_startrowIndex, _endrowIndex, dr("AC_HEADER"))
                        End If
                    End If
                Next
                .EndUpdate()
                ' GrandTotal runs once, after all accounts are written and the update is ended.
                Call GrandTotal()
                .Focus()
                _returnValue = True
            End With
        Catch ex As Exception
            _returnValue = False
            XtraMessageBox.Show("[SetLedgerData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            flxLedger.EndUpdate()
            _dataHeadertable = Nothing
            _dataTable = Nothing
            _filterRow = Nothing
        End Try
        Return _returnValue
    End Function

    ''' <summary>
    ''' Appends one account header row. The text is written into every column and the row allows
    ''' merging, so it shows as one span across the grid. The hidden TYPES cell is then overwritten
    ''' with HEAD. Both ByRef indexes are set to the new row, so the caller's next rows go below it.
    ''' On error it shows a message and returns False.
    ''' </summary>
    Private Function SetAccountHeader(ByRef startrowIndex As Integer, ByRef endrowIndex As Integer, HeaderText As String) As Boolean
        Dim _returnValue As Boolean = False
        Try
            With flxLedger
                startrowIndex = .Rows.Add.Index
                .Rows(startrowIndex).Height = 40
                For ci = 0 To .Cols.Count - 1
                    .Item(startrowIndex, ci) = HeaderText
                Next
                .Item(startrowIndex, .Cols("TYPES").Index) = "HEAD"
                .Rows(startrowIndex).AllowMerging = True
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.BackColor = Color.OldLace
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                endrowIndex = startrowIndex
            End With
            _returnValue = True
        Catch ex As Exception
            _returnValue = False
            XtraMessageBox.Show("[SetAccountHeader]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _returnValue
    End Function

    ''' <summary>
    ''' Same as SetAccountHeader, but for a group header. It has a light gray background and keeps
    ''' the default row height.
    ''' </summary>
    Private Function SetHeader(ByRef startrowIndex As Integer, ByRef endrowIndex As Integer, HeaderText As String) As Boolean
        Dim _returnValue As Boolean = False
        Try
            With flxLedger
                startrowIndex = .Rows.Add.Index
                For ci = 0 To .Cols.Count - 1
                    .Item(startrowIndex, ci) = HeaderText
                Next
                .Item(startrowIndex, .Cols("TYPES").Index) = "HEAD"
                .Rows(startrowIndex).AllowMerging = True
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(startrowIndex, 0, startrowIndex, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                endrowIndex = startrowIndex
            End With
            _returnValue = True
        Catch ex As Exception
            _returnValue = False
            XtraMessageBox.Show("[SetHeader]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _returnValue
    End Function
End Class
