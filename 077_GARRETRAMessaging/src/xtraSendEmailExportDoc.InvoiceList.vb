' Loads bills or receipts for the chosen menu type, date range, company and optional party into
' FLXGRD so rows can be picked for e-mailing, and lets the user correct a row's e-mail or mobile.
' LoadInvoiceData picks one SELECT by RBGRP_MAILTO index and menu_type, appends the clause built
' by GetWhere, and writes each result record into grid rows 1 to n, leaving row 0 as the header
' whose check cell toggles every row. Cell edits pass through flx_BeforeEdit, which leaves only
' the select, e-mail and phone columns editable, and then flx_AfterEdit, which hands off to
' SelectAllItems, IsItemSelected, FillEmail or FillMobileNumber. GetWhere must choose the same
' source table as LoadInvoiceData, because its conditions name that table's columns. Sending runs
' only after ValidateEntry, an internet check and a confirmation have all passed.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

#Region " -- User Defined Function --"
    ''' <summary>
    ''' Disables BTN_LOAD and resets the progress bar before querying. The Finally block re-enables
    ''' the button and restores the progress bar and cursor whether the query returns rows, returns
    ''' none, or throws.
    ''' </summary>
    Private Sub LoadInvoiceData()
        Dim strSQLQuery As String = ""
        Dim dt As New DataTable
        Dim intRow As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR_CTRL.EditValue = 0
            BTN_LOAD.Enabled = False
            Me.Refresh()

            ' The RBGRP_MAILTO index decides whose account is the recipient. Indexes 0 and 1 put
            ' the document's own account in recp/email/mobile/pid. Any other index puts the broker
            ' there.
            Select Case RBGRP_MAILTO.SelectedIndex
                Case 0
                    Select Case menu_type
                        ' Menu types 301 to 399 read receipts from recdtrn instead of billmaster.
                        ' The blank party, lrno, lrdt and transport columns and the zero
                        ' parentbillid give these rows the same column names as the bill queries,
                        ' so the fill loop below works unchanged.
                        Case 301 To 399
                            strSQLQuery = "select recdtrn.transdate as bdt,recdtrn.voucherno as bno,recdtrn.voucherno as vhno,accountmaster.acname as recp,space(1) as party,accountmaster.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                "recdtrn.trnasid as bid,recdtrn.amount as amt,companymaster.coname,companymaster.cophone,space(1) as lrno,space(1) as lrdt,space(1) as transport,0 as parentbillid,recdtrn.mnutype as menutype " &
                                "from recdtrn " &
                                "left join companymaster on (companymaster.trnasid=recdtrn.companyid) " &
                                "left join accountmaster on (accountmaster.trnasid=recdtrn.actransid) " &
                                GetWhere() & " " &
                                "group by recdtrn.trnasid " &
                                "order by recdtrn.transdate,recdtrn.voucherno;"
                        Case Else
                            ' Ordering by lpad(bill,20,'0') compares bill numbers as zero-padded
                            ' text. On the same date, bill "9" therefore sorts before "10",
                            ' because its padded form ends in ...09 against ...10.
                            strSQLQuery = "select billmaster.billdate as bdt,billmaster.bill as bno,billmaster.voucherno as vhno,accountmaster.acname as recp,ifnull(ag.acname,space(1)) as party,accountmaster.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                "billmaster.trnasid as bid,billmaster.netamount as amt,companymaster.coname,companymaster.cophone,billmaster.lrnumber as lrno,billmaster.lrdate as lrdt,ifnull(transportermaster.trnsname,'') as transport,0 as parentbillid,billmaster.menutype as menutype " &
                                "from billmaster " &
                                "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
                                "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " &
                                "left join accountmaster ag on (ag.trnasid=billmaster.brokercode) " &
                                "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " &
                                GetWhere() & " " &
                                "group by billmaster.trnasid " &
                                "order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
                    End Select
                Case 1
                    Select Case menu_type
                        Case 3002
                            ' Each recdtrn_ag slip is left-joined to recdtrn_trans_ag by slipid,
                            ' and parentbillid takes that row's broker, or 0 when there is none.
                            ' Grouping by the slip's trnasid leaves one grid row per slip even
                            ' when several trans rows match.
                            strSQLQuery = "select recdtrn_ag.transdate as bdt,recdtrn_ag.voucherno as bno,recdtrn_ag.voucherno as vhno,accountmaster.acname as recp,space(1) as party,accountmaster.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                "recdtrn_ag.trnasid as bid,recdtrn_ag.amount as amt,companymaster.coname,companymaster.cophone,space(1) as lrno,space(1) as lrdt,space(1) as transport,ifnull(recdtrn_trans_ag.broker,0) as parentbillid,recdtrn_ag.mnutype as menutype " &
                                "from recdtrn_ag " &
                                "left join recdtrn_trans_ag on (recdtrn_trans_ag.slipid=recdtrn_ag.trnasid) " &
                                "left join companymaster on (companymaster.trnasid=recdtrn_ag.companyid) " &
                                "left join accountmaster on (accountmaster.trnasid=recdtrn_ag.actransid) " &
                                GetWhere() & " " &
                                "group by recdtrn_ag.trnasid " &
                                "order by recdtrn_ag.transdate,recdtrn_ag.voucherno;"
                        Case 10001
                            ' Menu type 10001 takes the recipient from billmaster.mnuactransid
                            ' rather than actrnasid. It also swaps the numbers, putting voucherno
                            ' into bno and bill into vhno, and it orders by voucherno without
                            ' padding.
                            strSQLQuery = "select billmaster.billdate as bdt,billmaster.voucherno as bno,billmaster.bill as vhno,accountmaster.acname as recp,ifnull(ag.acname,space(1)) as party,accountmaster.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                "billmaster.trnasid as bid,billmaster.netamount as amt,companymaster.coname,companymaster.cophone,billmaster.lrnumber as lrno,billmaster.lrdate as lrdt,ifnull(transportermaster.trnsname,'') as transport,0 as parentbillid,billmaster.menutype as menutype " &
                                "from billmaster " &
                                "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
                                "left join accountmaster on (accountmaster.trnasid=billmaster.mnuactransid) " &
                                "left join accountmaster ag on (ag.trnasid=billmaster.brokercode) " &
                                "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " &
                                GetWhere() & " " &
                                "group by billmaster.trnasid " &
                                "order by billmaster.billdate,billmaster.voucherno;"
                        Case Else
                            strSQLQuery = "select billmaster.billdate as bdt,billmaster.bill as bno,billmaster.bill as vhno,accountmaster.acname as recp,ifnull(ag.acname,space(1)) as party,accountmaster.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                "billmaster.trnasid as bid,billmaster.netamount as amt,companymaster.coname,companymaster.cophone,billmaster.lrnumber as lrno,billmaster.lrdate as lrdt,ifnull(transportermaster.trnsname,'') as transport,0 as parentbillid,billmaster.menutype as menutype " &
                                "from billmaster " &
                                "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
                                "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " &
                                "left join accountmaster ag on (ag.trnasid=billmaster.brokercode) " &
                                "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " &
                                GetWhere() & " " &
                                "group by billmaster.trnasid " &
                                "order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
                    End Select
                Case Else
                    ' For any other recipient index, recp, email, mobile and pid come from the
                    ' broker's account (brokercode). Party and city come from the bill's own
                    ' account through alias p. Edits saved later by pid therefore update the
                    ' broker's account master row.
                    strSQLQuery = "select billmaster.billdate as bdt,billmaster.bill as bno,billmaster.bill as vhno,accountmaster.acname as recp,p.acname as party,p.cityname as city,accountmaster.acemail as email,accountmaster.trnasid as pid,accountmaster.wappmob as mobile," &
                                      "billmaster.trnasid as bid,billmaster.netamount as amt,companymaster.coname,companymaster.cophone,billmaster.lrnumber as lrno,billmaster.lrdate as lrdt,ifnull(transportermaster.trnsname,'') as transport,0 as parentbillid,billmaster.menutype as menutype " &
                                      "from billmaster " &
                                      "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
                                      "left join accountmaster on (accountmaster.trnasid=billmaster.brokercode) " &
                                      "left join accountmaster p on (p.trnasid=billmaster.actrnasid) " &
                                      "left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) " &
                                      GetWhere() & " " &
                                      "group by billmaster.trnasid " &
                                      "order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
            End Select

            dt = _COMN.GetData(strSQLQuery, _CONN, False)
            With dt
                ' Sizes the grid to one row per record plus header row 0. Five records give six
                ' rows, with data in rows 1 to 5. An empty result leaves only the header, which
                ' clears any rows from an earlier load.
                FLXGRD.Rows.Count = .Rows.Count + 1
                If .Rows.Count > 0 Then
                    With FLXGRD
                        ' The progress bar maximum is the grid row count, and PerformStep advances
                        ' it once per record in the loop.
                        PBAR_CTRL.Properties.Maximum = .Rows.Count
                        .BeginUpdate()

                        For Each rowDT As DataRow In dt.Rows
                            intRow += 1
                            ' Filter index 0 pre-checks every row. Any other filter starts rows
                            ' unchecked, so the user ticks them by hand.
                            If CMB_FILTER.SelectedIndex = 0 Then
                                .SetCellCheck(intRow, _fcol.sel, CheckEnum.Checked)
                            Else
                                .SetCellCheck(intRow, _fcol.sel, CheckEnum.Unchecked)
                            End If
                            ' The date is re-rendered as day/month/four-digit year for display.
                            ' Conditions in GetWhere use the separate year/month/day form when
                            ' querying.
                            .Item(intRow, _fcol.dt) = Date.Parse(rowDT.Item("bdt")).ToString("dd/MM/yyyy")
                            .Item(intRow, _fcol.bno) = rowDT.Item("bno")
                            .Item(intRow, _fcol.receipt) = rowDT.Item("recp")
                            .Item(intRow, _fcol.party) = rowDT.Item("party")
                            .Item(intRow, _fcol.city) = rowDT.Item("city")
                            ' A row is unchecked when its e-mail is blank or its trimmed mobile is
                            ' shorter than 10 characters, even under filter 0. For example, a
                            ' 9-digit mobile unchecks the row although a valid e-mail is present.
                            If rowDT.Item("email").ToString.Trim.Length = 0 Or rowDT.Item("mobile").ToString.Trim.Length < 10 Then .SetCellCheck(intRow, _fcol.sel, CheckEnum.Unchecked)
                            ' The e-mail is stored trimmed and lower-cased. FillEmail later reads
                            ' this cell as the value to spread and save.
                            .Item(intRow, _fcol.email) = rowDT.Item("email").ToString.ToLower.Trim
                            .Item(intRow, _fcol.phone) = rowDT.Item("mobile").ToString.Trim
                            .Item(intRow, _fcol.pid) = rowDT.Item("pid")
                            .Item(intRow, _fcol.bid) = rowDT.Item("bid")
                            .Item(intRow, _fcol.amt) = rowDT.Item("amt")
                            .Item(intRow, _fcol.coname) = rowDT.Item("coname")
                            .Item(intRow, _fcol.cophone) = rowDT.Item("cophone")
                            .Item(intRow, _fcol.lrno) = rowDT.Item("lrno")
                            .Item(intRow, _fcol.lrdate) = rowDT.Item("lrdt")
                            .Item(intRow, _fcol.transport) = rowDT.Item("transport")
                            .Item(intRow, _fcol.parentid) = rowDT.Item("parentbillid")
                            .Item(intRow, _fcol.vhno) = rowDT.Item("vhno")
                            .Item(intRow, _fcol.menutype) = rowDT.Item("menutype")
                            .Item(intRow, _fcol.status) = ""

                            PBAR_CTRL.PerformStep()
                            ' DoEvents lets the progress bar repaint during a long loop. BTN_LOAD
                            ' stays disabled meanwhile, so a second click cannot start another
                            ' load inside this one.
                            Application.DoEvents()
                        Next
                        .EndUpdate()
                    End With
                    ' Moves focus to the first data row on the select column, ready for ticking.
                    FLXGRD.Select()
                    FLXGRD.Row = 1
                    FLXGRD.Col = _fcol.sel
                Else
                    ' With no records, the grid now holds only its header row.
                    XtraMessageBox.Show("There is no data to load.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadEmailSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            PBAR_CTRL.EditValue = 0
            BTN_LOAD.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the WHERE clause shared by every query. On an exception the message is shown and
    ''' the exception is passed on to the caller, so nothing is loaded.
    ''' </summary>
    Private Function GetWhere() As String
        Dim strWhereClause As String = ""

        Try
            ' The selector equals menu_type only when the pair matches a receipt table that
            ' LoadInvoiceData queried: 3002 with index 1, or 301 to 399 with index 0. Every other
            ' pair becomes 0 and takes the billmaster branch. For example, menu type 350 with
            ' index 1 reads billmaster, so its conditions must also use billmaster columns.
            Select Case If((menu_type = 3002 AndAlso RBGRP_MAILTO.SelectedIndex = 1) OrElse (menu_type >= 301 AndAlso menu_type <= 399 AndAlso RBGRP_MAILTO.SelectedIndex = 0), menu_type, 0)
                Case 3002
                    ' Both dates are re-parsed from the text boxes and written as yyyy/MM/dd.
                    ' BETWEEN includes both end dates. Text that does not parse throws, which
                    ' reaches the Catch below.
                    strWhereClause = "where (recdtrn_ag.transdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                    strWhereClause &= "and (recdtrn_ag.companyid=" & _COID & ") "
                    strWhereClause &= "and (recdtrn_ag.mnutype=" & menu_type & ") "
                    If Not IsNothing(SLOOKUP_PARTY.EditValue) Then
                        Select Case RBGRP_MAILTO.SelectedIndex
                            Case 0, 1
                                strWhereClause &= "and (recdtrn_ag.actransid=" & SLOOKUP_PARTY.EditValue & ") "
                            Case Else
                                strWhereClause &= "and (billmaster.brokercode=" & SLOOKUP_PARTY.EditValue & ") "
                        End Select
                    End If
                Case 301 To 399
                    strWhereClause = "where (recdtrn.transdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                    strWhereClause &= "and (recdtrn.companyid=" & _COID & ") "
                    strWhereClause &= "and (recdtrn.mnutype=" & menu_type & ") "
                    If Not IsNothing(SLOOKUP_PARTY.EditValue) Then
                        Select Case RBGRP_MAILTO.SelectedIndex
                            Case 0, 1
                                strWhereClause &= "and (recdtrn.actransid=" & SLOOKUP_PARTY.EditValue & ") "
                            Case Else
                                strWhereClause &= "and (billmaster.brokercode=" & SLOOKUP_PARTY.EditValue & ") "
                        End Select
                    End If
                Case Else
                    strWhereClause = "where (billmaster.billdate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
                    strWhereClause &= "and (billmaster.CoID=" & _COID & ") "
                    strWhereClause &= "and (billmaster.MenuType=" & menu_type & ") "
                    ' A chosen party filters on the bill's own account for indexes 0 and 1, and on
                    ' brokercode otherwise. This matches the broker-as-recipient query used for
                    ' other indexes.
                    If Not IsNothing(SLOOKUP_PARTY.EditValue) Then
                        Select Case RBGRP_MAILTO.SelectedIndex
                            Case 0, 1
                                strWhereClause &= "and (billmaster.actrnasid=" & SLOOKUP_PARTY.EditValue & ") "
                            Case Else
                                strWhereClause &= "and (billmaster.brokercode=" & SLOOKUP_PARTY.EditValue & ") "
                        End Select
                    End If
                    ' Flag filters exist only on the billmaster branch. Filters 0 and 1 compare a
                    ' flag with the text '0' or '1', and the flag is picked by recipient index:
                    ' MAILED, S_MAIL or A_MAIL. Filter 2 ignores those flags and requires sms='0'
                    ' plus a non-blank LR number. Any other filter index adds no flag condition.
                    Select Case CMB_FILTER.SelectedIndex
                        Case 0
                            Select Case RBGRP_MAILTO.SelectedIndex
                                Case 0
                                    strWhereClause &= "and (billmaster.MAILED='0') "
                                Case 1
                                    strWhereClause &= "and (billmaster.S_MAIL='0') "
                                Case Else
                                    strWhereClause &= "and (billmaster.A_MAIL='0') "
                            End Select
                        Case 1
                            Select Case RBGRP_MAILTO.SelectedIndex
                                Case 0
                                    strWhereClause &= "and (billmaster.MAILED='1') "
                                Case 1
                                    strWhereClause &= "and (billmaster.S_MAIL='1') "
                                Case Else
                                    strWhereClause &= "and (billmaster.A_MAIL='1') "
                            End Select
                        Case 2
                            strWhereClause &= "and (billmaster.sms='0') and (length(trim(billmaster.lrnumber))>0) "
                    End Select
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Because the exception is rethrown, LoadInvoiceData's own Catch shows a second
            ' message after this one.
            Throw
        End Try
        Return strWhereClause
    End Function
#End Region

#Region " -- Form Events --"
    Private Sub BTN_LOAD_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LOAD.Click
        ' IsItemSelected runs after the grid is repopulated, so it works from the check states of
        ' the new rows.
        LoadInvoiceData()
        IsItemSelected()
    End Sub
    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress, TXT_DT_TO.KeyPress
        ' Pressing Enter (character code 13) in either date box moves focus onward as Tab would.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' A check edit on header row 0 sets or clears every row through SelectAllItems. A check edit
    ''' on a data row only refreshes IsItemSelected. Edits to the e-mail or phone column spread the
    ''' new value through FillEmail or FillMobileNumber.
    ''' </summary>
    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXGRD.AfterEdit
        Select Case e.Col
            Case _fcol.sel
                If e.Row = 0 Then
                    If FLXGRD.GetCellCheck(0, e.Col) = CheckEnum.Checked Then
                        SelectAllItems(True)
                    Else
                        SelectAllItems(False)
                    End If
                Else
                    IsItemSelected()
                End If
            Case _fcol.email
                FillEmail(e.Row)
            Case _fcol.phone
                FillMobileNumber(e.Row)
        End Select
    End Sub
    ''' <summary>
    ''' Every column except select, e-mail and phone is cancelled before editing starts. This keeps
    ''' the loaded data read-only and means AfterEdit only ever sees those three columns.
    ''' </summary>
    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXGRD.BeforeEdit
        Select Case e.Col
            Case _fcol.sel, _fcol.email, _fcol.phone
                e.Cancel = False
            Case Else
                e.Cancel = True
        End Select
    End Sub
#End Region

#Region " -- Update Email --"
    ''' <summary>
    ''' Takes the party id and new e-mail from the edited row r and applies them to grid rows of the
    ''' same party.
    ''' </summary>
    Private Sub FillEmail(ByVal r As Integer)
        Dim intPid As Integer = 0
        Dim strEmail As String = ""
        Dim strQuery As String = ""
        Dim i As Integer = 0
        Try
            With FLXGRD
                intPid = .Item(r, _fcol.pid)
                strEmail = .Item(r, _fcol.email)
                ' A non-blank e-mail is copied to row r and every later row with the same pid, and
                ' each of those rows is checked. Rows are in date order, not grouped by party.
                ' Editing row 3 for party 42 therefore updates rows 3 and 7 if both hold party 42,
                ' while earlier rows keep their old value.
                If strEmail.Trim.Length > 0 Then
                    For i = r To .Rows.Count - 1
                        If .Item(i, _fcol.pid) = intPid Then
                            .Item(i, _fcol.email) = strEmail
                            .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                        End If
                    Next
                    If XtraMessageBox.Show("E-mail changed." & vbNewLine & "Do you want to update this E-mail in party master?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The saved value is trimmed, lower-cased and passed through
                        ' MySqlHelper.EscapeString. The statement ends with its own commit.
                        strQuery = "update accountmaster set acemail='" & MySqlHelper.EscapeString(strEmail.Trim.ToLower) & "' where (TrnasID=" & intPid & "); commit;"
                        _Services.ExecuteQuery(strQuery, True, _CONN)
                    End If
                Else
                    ' A blank e-mail is copied only to later rows of the same party, starting
                    ' after r, and no check boxes are changed.
                    For i = r + 1 To .Rows.Count - 1
                        If .Item(i, _fcol.pid) = intPid Then .Item(i, _fcol.email) = strEmail
                    Next
                    ' Answering No keeps the change in the grid only. The default button is No.
                    If XtraMessageBox.Show("E-mail changed." & vbNewLine & "Are you sure you want to update in party master?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        strQuery = "update accountmaster set acemail='" & MySqlHelper.EscapeString(strEmail.Trim.ToLower) & "' where (TrnasID=" & intPid & "); commit;"
                        _Services.ExecuteQuery(strQuery, True, _CONN)
                    End If
                End If
            End With
            ' Copying may have checked rows, so the selection state is recalculated.
            IsItemSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[FillEmail]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " -- Update Mobile Number --"
    ''' <summary>
    ''' Works like FillEmail but on the phone column and the account's wappmob field. The value is
    ''' trimmed but not lower-cased.
    ''' </summary>
    Private Sub FillMobileNumber(ByVal r As Integer)
        Dim intPid As Integer = 0
        Dim strMobile As String = ""
        Dim strQuery As String = ""
        Dim i As Integer = 0
        Try
            With FLXGRD
                intPid = .Item(r, _fcol.pid)
                strMobile = .Item(r, _fcol.phone)
                ' A non-blank entry checks the party's rows whatever its length, so the
                ' 10-character minimum applied during loading is not rechecked here.
                If strMobile.Trim.Length > 0 Then
                    For i = r To .Rows.Count - 1
                        If .Item(i, _fcol.pid) = intPid Then
                            .Item(i, _fcol.phone) = strMobile
                            .SetCellCheck(i, _fcol.sel, CheckEnum.Checked)
                        End If
                    Next
                    If XtraMessageBox.Show("Mobile number changed." & vbNewLine & "Do you want to update this mobile number in party master?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        strQuery = "update accountmaster set wappmob='" & MySqlHelper.EscapeString(strMobile.Trim) & "' where (trnasid=" & intPid & "); commit;"
                        _Services.ExecuteQuery(strQuery, True, _CONN)
                    End If
                Else
                    For i = r + 1 To .Rows.Count - 1
                        If .Item(i, _fcol.pid) = intPid Then .Item(i, _fcol.phone) = strMobile
                    Next
                    If XtraMessageBox.Show("Mobile number changed." & vbNewLine & "Are you sure you want to update in party master?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        strQuery = "update accountmaster set wappmob='" & MySqlHelper.EscapeString(strMobile.Trim) & "' where (trnasid=" & intPid & "); commit;"
                        _Services.ExecuteQuery(strQuery, True, _CONN)
                    End If
                End If
            End With
            IsItemSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[FillMobileNumber]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " -- Send Mail --"
    ''' <summary>
    ''' Validation, the internet check and the Yes/No confirmation run in that order, and the first
    ''' one that fails stops the send. The completion message appears only when SendEMail returns
    ''' True.
    ''' </summary>
    Private Sub BTN_SEND_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_SEND.Click
        If ValidateEntry() Then
            If _COMN.IsInternetConnected Then
                If XtraMessageBox.Show("Are you sure you want to send e-Mail?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If SendEMail() Then
                        XtraMessageBox.Show("e-Mailing process has been completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
