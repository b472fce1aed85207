' Builds SQL filter text from the form's controls and runs a MySQL stored procedure to fill a
' pending-bills table. GetPendingList grows three strings in step: a bill-side WHERE
' (_ST_UNAD_WHERE), a receipt-side WHERE (_ST_MAIN_WHERE) and a HAVING clause. It then passes them
' as string parameters to PENDINGLIST, or to PENDLIST_ASONDT when the filter combo is at index 7.
' GetListedText and GetPendingDaysAccounts supply pieces of that text along the way. Errors inside
' the Try show a message box, and the table is returned however far it was filled.
Imports GARRETRA.Common

Partial Public Class xtraPartyPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' When ColPopulate is True, both WHERE clauses become "where (1=-1)", which can never be true.
    ''' The procedure still runs and Fill still builds the columns, but these clauses let no rows
    ''' match.
    ''' </summary>
    Public Function GetPendingList(ByVal ColPopulate As Boolean) As DataTable
        ' The table is created before the Try so that it can be returned, possibly empty, even
        ' when the query fails.
        Dim _DT_LIST As New DataTable("PENDLST")
        Dim _ST_SALESMANNAME As String = ""
        ' This is the period text sent as ST_PERIOD: the two date boxes joined with " to ".
        Dim _ST_REP_COMAPANY_NAME = txtFromDate.Text & " to " & txtToDate.Text
        ' "(1=1)" is always true, so each later condition can be appended with AND or the chosen
        ' operator without checking whether it is the first one.
        Dim _ST_HAVING_STRING As String = " having (1=1) "
        Dim _ST_BILL_WHERE As String = " (bill.menutype<>10001) "
        Dim _ST_UNAD_WHERE As String = ""
        ' This line runs outside the Try, so an unparsable date here throws to the caller instead
        ' of reaching the message box. Date.Parse reads the current culture, and the date is
        ' rewritten as yyyy/MM/dd for the SQL literal.
        Dim _ST_MAIN_WHERE As String = " where (recdtrn.transdate between '" & Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd") & "') and (COMPANY.visible=1) "
        Try

            ' The bill date range applies to the receipt date or the bill date, depending on this
            ' toggle.
            If togleRecdDate.Checked Then
                _ST_UNAD_WHERE = " where " & _ST_BILL_WHERE & " and (bill.recd_dt between '" & Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd") & "') and (COMPANY.visible=1) "
            Else
                _ST_UNAD_WHERE = " where " & _ST_BILL_WHERE & " and (bill.billdate between '" & Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd") & "') and (COMPANY.visible=1) "
            End If
            ' The due-date toggle rebuilds the whole clause, so it overrides whichever choice the
            ' receipt-date toggle made.
            If togleDueDate.Checked Then
                _ST_UNAD_WHERE = " where " & _ST_BILL_WHERE & " and (bill.duedate between '" & Date.Parse(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd") & "') and (COMPANY.visible=1) "
            End If
            If ColPopulate = False Then

                ' With the unadjusted toggle off, receipt-side rows are shut out entirely. With it
                ' on, the text from GetUnAdjustedMenuTypes is placed after BETWEEN, so it must
                ' hold both bounds joined by "and".
                If togleUnadjusted.Checked = False Then
                    _ST_MAIN_WHERE = " where (1=-1) "
                Else
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (recdtrn.mnuType between " & GetUnAdjustedMenuTypes() & ") "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and ((recdtrn_trans.TypeItem='DP' or recdtrn_trans.TypeItem='DR')) and (garretra.Tallied='0') "
                End If

                ' The field name is the exact item text taken from the combo. The typed value has
                ' backslashes doubled, because MySQL treats them as escapes, and single quotes
                ' doubled. For example, O'Neil becomes like '%O''Neil%' under CONTAINS.
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Dim _ST_FLD1 As String = GetListedText(CMB_COND_FLDS1)

                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & " like '%" & TXT_COND_TEXT1.Text.Replace("\", "\\").Replace("'", "''") & "%') "
                        Case "COMPARE"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & " like '" & TXT_COND_TEXT1.Text.Replace("\", "\\").Replace("'", "''") & "') "
                        Case "DATE COMPARE"
                            ' A date that does not parse throws here. The catch then shows the
                            ' message, and the table comes back empty.
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & " like '" & TXT_COND_TEXT1.Text.Replace("\", "\\").Replace("'", "''") & "%') "
                        Case "END WITH"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & " like '%" & TXT_COND_TEXT1.Text.Replace("\", "\\").Replace("'", "''") & "') "
                        Case Else
                            ' For any other condition type, the type combo's own item text is used
                            ' as the operator. The value goes through Val, so "12abc" becomes 12
                            ' and "abc" becomes 0.
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " AND (" & _ST_FLD1 & GetListedText(CMB_COND_TYPE1) & Val(TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If
                ' The second condition is joined by the operator chosen in CMB_COND_OPERATR rather
                ' than a fixed AND. For example, with OR the clause reads (1=1) AND (a) OR (b).
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Dim _ST_FLD2 As String = GetListedText(CMB_COND_FLDS2)
                    Dim _ST_OPR As String = GetListedText(CMB_COND_OPERATR)

                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & " like '%" & TXT_COND_TEXT2.Text.Replace("\", "\\").Replace("'", "''") & "%') "
                        Case "COMPARE"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & " like '" & TXT_COND_TEXT2.Text.Replace("\", "\\").Replace("'", "''") & "') "
                        Case "DATE COMPARE"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & " like '" & TXT_COND_TEXT2.Text.Replace("\", "\\").Replace("'", "''") & "%') "
                        Case "END WITH"
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & " like '%" & TXT_COND_TEXT2.Text.Replace("\", "\\").Replace("'", "''") & "') "
                        Case Else
                            _ST_HAVING_STRING = _ST_HAVING_STRING & " " & _ST_OPR & " (" & _ST_FLD2 & GetListedText(CMB_COND_TYPE2) & Val(TXT_COND_TEXT2.Text) & ") "
                    End Select
                End If
                If togleUnadjusted.Checked Then
                    ' The Substring strips the leading " having " (8 characters), which is always
                    ' present, and wraps the rest in parentheses before sbil_ref=0 is added. This
                    ' keeps an OR from the second condition from escaping that restriction: "
                    ' having (1=1) AND (a) OR (b) " becomes " having ( (1=1) AND (a) OR (b) ) and
                    ' (sbil_ref=0) ".
                    _ST_HAVING_STRING = " having (" & _ST_HAVING_STRING.Substring(" having ".Length) & ") and (sbil_ref=0) "
                End If

                ' The Text check decides whether to filter, but EditValue is what gets inserted
                ' into the IN list. The same company ids filter bill.coid on the bill side and
                ' recdtrn.companyid on the receipt side.
                If Me.CKD_CMB_COMP.Text.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.coid in (" & Me.CKD_CMB_COMP.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (recdtrn.companyid in (" & Me.CKD_CMB_COMP.EditValue & ")) "
                End If

                ' The salesman filter restricts only the bill side. Receipt rows are not filtered
                ' by salesman.
                If Not IsNothing(Me.cmbchkSalesMan.EditValue) Then
                    If Me.cmbchkSalesMan.EditValue.ToString.Trim.Length > 0 Then
                        _ST_SALESMANNAME = _COMN_FUNC.GetComaSeperatedString(Me.cmbchkSalesMan.EditValue)
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.salesman in (" & _ST_SALESMANNAME & ")) "
                    End If
                End If
                ' The age filter applies only when To is above 0, so a blank or zero To disables
                ' it. Without the MSME toggle, age is counted from today. With it, age is counted
                ' from the period's To date. For example, a bill dated 10 days before the To date
                ' has an age of 10 and passes a 0–30 range.
                If Val(Me.txtDaysFrom.Text) >= 0 And Val(Me.txtDaysTo.Text) > 0 Then
                    If togleMSMEday.Checked = False Then
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (cast(datediff(now(),bill.billdate) as signed) between " & Val(txtDaysFrom.Text) & " and " & Val(txtDaysTo.Text) & ") "
                    Else
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (cast(datediff('" & Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd") & "',bill.billdate) as unsigned) between " & Val(txtDaysFrom.Text) & " and " & Val(txtDaysTo.Text) & ") "
                    End If
                End If
                ' Account, haste, menu and delivery filters below touch only the bill clause.
                If Me.cmbchkAccount.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.mnuactransid in (" & Me.cmbchkAccount.EditValue & ")) "
                End If
                ' Agent, city, area, state and account-group selections filter both clauses with
                ' the same ids.
                If Me.cmbchkAgent.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (broker.trnasid in (" & Me.cmbchkAgent.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (broker.trnasid in (" & Me.cmbchkAgent.EditValue & ")) "
                End If
                If Me.cmbchkCity.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (partycity.trnasid in (" & Me.cmbchkCity.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (partycity.trnasid in (" & Me.cmbchkCity.EditValue & ")) "
                End If
                If Me.cmbchkArea.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (area.trnasid in (" & Me.cmbchkArea.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (area.trnasid in (" & Me.cmbchkArea.EditValue & ")) "
                End If
                If Me.cmbchkState.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (partystate.trnasid in (" & Me.cmbchkState.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (partystate.trnasid in (" & Me.cmbchkState.EditValue & ")) "
                End If
                If CMB_AC_GROUPS.Text.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.actypegrpid in (" & CMB_AC_GROUPS.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.actypegrpid in (" & CMB_AC_GROUPS.EditValue & ")) "
                End If
                If Me.CMB_HASTE.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (BILL.HasteCode in (" & CMB_HASTE.EditValue & ")) "
                End If
                If Me.CMB_MENUS.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (BILL.MenuType in (" & CMB_MENUS.EditValue & ")) "
                End If
                If Me.CHK_DELIVRYTO.Text.ToString.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (BILL.delivery in (" & CHK_DELIVRYTO.EditValue & ")) "
                End If
                ' A positive pending-days value replaces the party and party-group filters. Bills
                ' are limited to the parties returned by GetPendingDaysAccounts, and the receipt
                ' side is pinned to party id -1.
                If Val(TXT_PENDING_DAYS.Text) > 0 Then
                    Dim ACID As String = GetPendingDaysAccounts()
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.trnasid in (" & ACID & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.trnasid in (" & -1 & ")) "

                Else
                    ' Explicit party selections come first. With no selection and the unadjusted
                    ' toggle on, GetPartyIDs supplies the list for both clauses.
                    If Me.cmbchkParty.Text.ToString.Trim.Length > 0 Then
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.trnasid in (" & Me.cmbchkParty.EditValue & ")) "
                        _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.trnasid in (" & Me.cmbchkParty.EditValue & ")) "
                    Else
                        If togleUnadjusted.Checked Then
                            Dim PartyID As String = GetPartyIDs()
                            _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.trnasid in (" & PartyID & ")) "
                            _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.trnasid in (" & PartyID & ")) "
                        End If
                    End If
                    ' This adds a second party IN on top of any party filter above, so a row must
                    ' satisfy both. The group lookup is called once for each clause.
                    If Me.cmbchkPartyGroup.Text.ToString.Trim.Length > 0 Then
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.trnasid in (" & _COMN_FUNC.GetPartiesFromPartyMainGroup(cmbchkPartyGroup.EditValue, _CONN) & ")) "
                        _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.trnasid in (" & _COMN_FUNC.GetPartiesFromPartyMainGroup(cmbchkPartyGroup.EditValue, _CONN) & ")) "
                    End If
                End If
                ' Bills with a zero net amount are always dropped when filters are built.
                _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (BILL.NetAmount<>0) "

                ' Index 1 limits bills to receivable menu types and index 2 to payable ones, both
                ' for the selected companies. Any other index adds no menu-type restriction.
                Select Case cmbReportType.SelectedIndex
                    Case 1
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.menutype in (" & _COMN_FUNC.GetMenusTypes(Enumerations.MenuTypeFor.RECEIVABLE, Me.CKD_CMB_COMP.EditValue, _CONN, "") & ")) "
                    Case 2
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.menutype in (" & _COMN_FUNC.GetMenusTypes(Enumerations.MenuTypeFor.PAYABLE, Me.CKD_CMB_COMP.EditValue, _CONN, "") & ")) "
                End Select

                ' Index 0 still requires upd='0', and index 6 adds nothing. Indexes 7 and 8 shut
                ' out receipt rows, and index 7 also switches the procedure below.
                Select Case CMB_FILTER.SelectedIndex
                    Case 0 'ALL
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.upd='0') "
                    Case 1 'BALANCE PENDING
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.recpayamount<>0) and (bill.upd='0') "
                    Case 2 'ADJ FULLY
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.upd='1') "
                    Case 3 'DUE PENDING
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and ((bill.rg_amt-bill.rg_paid)>0) "
                    Case 4 'DUE PAID
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and ((bill.rg_amt-bill.rg_paid)<=0) "
                    Case 5 'INTEREST PENDING ONLY
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (bill.recpayamount=0) and (bill.upd='1') "
                    Case 7
                        _ST_MAIN_WHERE = " where (1=-1) "
                    Case 8
                        _ST_MAIN_WHERE = " where (1=-1) "
                End Select

                If chkCmbMsmeType.Text.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.msme_type in (" & chkCmbMsmeType.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.msme_type in (" & chkCmbMsmeType.EditValue & ")) "
                End If
                If chkCmbBusinessType.Text.Trim.Length > 0 Then
                    _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.business_type in (" & chkCmbBusinessType.EditValue & ")) "
                    _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (party.business_type in (" & chkCmbBusinessType.EditValue & ")) "
                End If

                ' These filters apply only while their layout item is enabled. Combo index 0 means
                ' no filter, and the mode index is shifted down by one, so index 1 gives
                ' com_mode=0. The receipt side tests the account alias instead of party.
                If LAYITM_COMM_MODE.Enabled Then
                    If CMB_COMM_MODE.SelectedIndex > 0 Then
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.com_mode=" & CMB_COMM_MODE.SelectedIndex - 1 & ") "
                        _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (account.com_mode=" & CMB_COMM_MODE.SelectedIndex - 1 & ") "
                    End If
                    If CMB_COMM_WPAY.SelectedIndex > 0 Then
                        If CMB_COMM_WPAY.SelectedIndex = 1 Then
                            _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.comm='1') "
                            _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (account.comm='1') "
                        Else
                            _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.comm='0') "
                            _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (account.comm='0') "
                        End If
                    End If
                    ' The document-by filter compares against the combo's text, escaped the same
                    ' way as the condition values.
                    If CMB_DOC_BY.SelectedIndex > 0 Then
                        _ST_UNAD_WHERE = _ST_UNAD_WHERE & " and (party.doc_by='" & Me.CMB_DOC_BY.Text.Replace("\", "\\").Replace("'", "''") & "') "
                        _ST_MAIN_WHERE = _ST_MAIN_WHERE & " and (account.doc_by='" & Me.CMB_DOC_BY.Text.Replace("\", "\\").Replace("'", "''") & "') "
                    End If
                End If

            Else
                _ST_UNAD_WHERE = " where (1=-1) "
                _ST_MAIN_WHERE = " where (1=-1) "
            End If

            ' This choice ignores ColPopulate, so index 7 runs PENDLIST_ASONDT even for a
            ' column-only call. In both procedures, the bill clause goes to ST_WHERE and the
            ' receipt clause to ST_UNADJ_WHERE.
            Select Case CMB_FILTER.SelectedIndex
                Case 7
                    Using ADAT_PENDINGLIST As New MySql.Data.MySqlClient.MySqlDataAdapter("PENDLIST_ASONDT", _CONN)
                        ADAT_PENDINGLIST.SelectCommand.CommandType = CommandType.StoredProcedure
                        ' The command reuses the connection's timeout value as its own timeout.
                        ADAT_PENDINGLIST.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ST_UNAD_WHERE)
                        ' In the as-on-date report, the user's HAVING conditions are replaced by a
                        ' fixed nonzero-balance test, and no ST_DAY is sent.
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_HAVING", "having (balance<>0)")
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ST_REP_COMAPANY_NAME)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", Me.TXT_REP_TITLE.Text.Trim.ToUpper)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_UNADJ_WHERE", _ST_MAIN_WHERE)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_INTPERC", Val(Me.TXT_INT_PERC.Text))
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_SDAYS", Val(Me.TXT_SIDEDAYS.Text))
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_TODT", Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd"))
                        ' If the connection is closed, Fill opens it and then closes it again
                        ' afterwards.
                        ADAT_PENDINGLIST.Fill(_DT_LIST)
                    End Using

                Case Else
                    Using ADAT_PENDINGLIST As New MySql.Data.MySqlClient.MySqlDataAdapter("PENDINGLIST", _CONN)
                        ADAT_PENDINGLIST.SelectCommand.CommandType = CommandType.StoredProcedure
                        ADAT_PENDINGLIST.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ST_UNAD_WHERE)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ST_HAVING_STRING)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ST_REP_COMAPANY_NAME)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", Me.TXT_REP_TITLE.Text.Trim.ToUpper)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_UNADJ_WHERE", _ST_MAIN_WHERE)
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_INTPERC", Val(Me.TXT_INT_PERC.Text))
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_SDAYS", Val(Me.TXT_SIDEDAYS.Text))
                        ' Only PENDINGLIST receives the days-from value, through Val, so a blank
                        ' entry is sent as 0.
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_DAY", Val(Me.txtDaysFrom.Text))
                        ADAT_PENDINGLIST.SelectCommand.Parameters.AddWithValue("ST_TODT", Date.Parse(txtToDate.Text).ToString("yyyy/MM/dd"))
                        ADAT_PENDINGLIST.Fill(_DT_LIST)
                    End Using
            End Select

        Catch ex As Exception
            ' Any failure in the Try, including an ArgumentException from GetListedText, ends
            ' here. The partly built or empty table is still returned.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPendingList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return _DT_LIST
    End Function
    ''' <summary>
    ''' The combo's text is trimmed and matched to its item list, ignoring case. The item's own
    ''' untrimmed text is returned, so only listed entries reach the SQL as a field name, operator
    ''' or join word. Text with no matching item, including empty text, throws.
    ''' </summary>
    Private Function GetListedText(ByVal cmb As DevExpress.XtraEditors.ComboBoxEdit) As String
        Dim txt As String = cmb.Text.Trim
        For Each itm As Object In cmb.Properties.Items
            If itm IsNot Nothing AndAlso String.Equals(itm.ToString().Trim, txt, StringComparison.OrdinalIgnoreCase) Then
                Return itm.ToString()
            End If
        Next
        Throw New ArgumentException("Invalid selection: " & cmb.Text)
    End Function
    ''' <summary>
    ''' Returns the ids of parties that have any unadjusted bill at least the given number of days
    ''' old, as a comma list for an IN clause.
    ''' </summary>
    Private Function GetPendingDaysAccounts() As String
        Dim RetStr As String = ""
        Dim DT As New DataTable
        Try
            ' GROUP BY yields each party once. For example, with 30 days, a party that has any
            ' upd='0' bill dated 30 or more days before today is included.
            Dim ST As String = "select billmaster.actrnasid as party_id from billmaster where (billmaster.upd='0') and (datediff(now(),billmaster.billdate)>=" & Val(Me.TXT_PENDING_DAYS.Text) & ") group by billmaster.actrnasid;"
            DT = _COMN_FUNC.GetData(ST, _CONN, False)
            If DT.Rows.Count > 0 Then
                For Each dr As DataRow In DT.Rows
                    ' Val turns each id into a number before appending, and every entry is
                    ' followed by a comma.
                    RetStr = RetStr & Val(dr("party_id")).ToString & ","
                Next
                ' The trailing comma is removed, so "5,9," becomes "5,9".
                If RetStr.Contains(",") Then
                    RetStr = Mid(RetStr, 1, RetStr.Length - 1)
                End If
            Else
                ' With no qualifying parties the result is "0", so the caller's IN list is not
                ' empty.
                RetStr = "0"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPendingDaysAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The table is disposed whether or not the query succeeded, and only the built string
            ' leaves the method.
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
        Return RetStr
    End Function

End Class
