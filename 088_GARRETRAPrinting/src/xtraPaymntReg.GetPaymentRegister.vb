' Builds the filters for a payment register from the form's date range, condition combos and
' checked lists, and passes them to the REP_PAY_REG stored procedure, which fills the returned
' DataTable. GetPaymentRegister builds one HAVING clause shared by every query and four separate
' WHERE clauses for bills, receipts, journals and balances. SqlSafeText escapes the free text
' placed inside SQL literals, and ListedText accepts field and operator names only when they match
' an item in their own combo. Passing True skips every filter and gives each WHERE clause an
' always-false condition. The event handlers open the checked combos on entry, refresh the
' operator choices when a condition field changes, run the report designer and reload layouts, and
' switch the connection's database when the year changes.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Common.comfunc
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Imports GARRETRA.Common.GARRETRA_DB
Imports MySql.Data.MySqlClient

Partial Public Class xtraPaymntReg
    Inherits DevExpress.XtraEditors.XtraForm

#Region "UDF Functions"
    Public Function GetPaymentRegister(ColPopulate As Boolean) As DataTable
        'define a datatable to get the report data
        Dim dtTheDataTable As New DataTable("PAYREGISTR")
        ' Raw text of both date boxes, unparsed, for example "01/04/2021 to 31/03/2022", sent as
        ' ST_PERIOD.
        Dim _period As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text

        'cond_st : having condition is used to specifiy a condition
        'cond_st_bill_where : where condition is used to get a condition which is not affected by aggregate condition. 
        'also GST type denote whether the head wise summary should list only taxable heads or all heads
        'T denote taxable and A denote All

        Dim _cond_st As String = " having (1=1) "
        ' The four WHERE strings start empty, and every branch below gives each a leading WHERE,
        ' so the later " AND (...)" appends always produce valid SQL.
        Dim _cond_st_bill_where As String = ""
        Dim _cond_st_rec_where As String = ""
        Dim _cond_st_jrl_where As String = ""
        Dim _cond_st_cb_where As String = ""

        ' Sent as ST_JOIN; it becomes INNER only in received-date mode.
        Dim sJoin As String = "LEFT"

        ' Parsed with the current culture and re-emitted as quoted yyyy/MM/dd literals. These
        ' parses run before the Try, so an unparseable date goes to the caller rather than to the
        ' message box below.
        Dim stDateFr As String = "'" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "'"
        Dim stDateTo As String = "'" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "'"

        Try

            If Not ColPopulate Then

                ' Received-date mode: bills are not limited by date, receipts are filtered on
                ' BillOrChqDate, journals on TransDate, and the balance query is switched off with
                ' 1=-1.
                If CHK_RECD_DTW.Checked Then
                    _cond_st_bill_where = " where (1=1) "
                    _cond_st_rec_where = " where (recdtrn_trans.BillOrChqDate between " & stDateFr & " and " & stDateTo & ") "
                    _cond_st_jrl_where = " where (journaltrn.TransDate between " & stDateFr & " and " & stDateTo & ") "
                    _cond_st_cb_where = " where (1=-1) "
                    sJoin = "INNER"
                Else
                    ' Bill-date mode: bills, receipts and journals are all filtered on
                    ' BILL.BillDate, and balances are left unrestricted apart from the shared
                    ' filters added below.
                    _cond_st_bill_where = " where (BILL.BillDate between " & stDateFr & " and " & stDateTo & ") "
                    _cond_st_rec_where = " where (BILL.BillDate between " & stDateFr & " and " & stDateTo & ") "
                    _cond_st_jrl_where = " where (BILL.BillDate between " & stDateFr & " and " & stDateTo & ") "
                    _cond_st_cb_where = " where (1=1) "
                    sJoin = "LEFT"
                End If

                'build a condition list to apply late 
                'having clause will be used to implement conditions in all queries 
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    ' ListedText throws if the chosen text is not one of the combo's items; the
                    ' Catch below then shows the message and an empty table is returned.
                    Dim _fld1 As String = ListedText(CMB_COND_FLDS1)
                    ' The text cases build LIKE patterns around escaped input. Any other type text
                    ' must be a listed comparison operator, and the value goes through Val, so
                    ' "500abc" becomes 500 and an empty box becomes 0.
                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS"
                            _cond_st = _cond_st & " AND (" & _fld1 & " like '%" & SqlSafeText(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            _cond_st = _cond_st & " AND (" & _fld1 & " like '" & SqlSafeText(TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            ' An unparseable date here throws inside the Try and ends in the
                            ' message box.
                            _cond_st = _cond_st & " AND (" & _fld1 & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _cond_st = _cond_st & " AND (" & _fld1 & " like '" & SqlSafeText(TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH"
                            _cond_st = _cond_st & " AND (" & _fld1 & " like '%" & SqlSafeText(TXT_COND_TEXT1.Text) & "') "
                        Case Else
                            Dim _typ1 As String = ListedText(CMB_COND_TYPE1)
                            ' A field name starting with an underscore is matched against
                            ' ENTRY_TYPE instead of used as a column, giving for example
                            ' "(ENTRY_TYPE='_X' and AMOUNT>=500)".
                            If _fld1.StartsWith("_") Then
                                _cond_st = _cond_st & " AND (ENTRY_TYPE='" & SqlSafeText(_fld1) & "' and AMOUNT" & _typ1 & CStr(Val(TXT_COND_TEXT1.Text)) & ") "
                            Else
                                _cond_st = _cond_st & " AND (" & _fld1 & _typ1 & CStr(Val(TXT_COND_TEXT1.Text)) & ") "
                            End If

                    End Select
                End If

                ' The second condition is joined to the clause with the listed operator from
                ' CMB_COND_OPERATR. Because the clause starts as "having (1=1)", the join always
                ' has a left operand.
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Dim _fld2 As String = ListedText(CMB_COND_FLDS2)
                    ' The operator is read only when a second field is chosen, so an unlisted
                    ' operator fails only in that case.
                    Dim _opr As String = ListedText(CMB_COND_OPERATR)
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            _cond_st = _cond_st & " " & _opr & " (" & _fld2 & " like '%" & SqlSafeText(TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE"
                            _cond_st = _cond_st & " " & _opr & " (" & _fld2 & " like '" & SqlSafeText(TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE"
                            _cond_st = _cond_st & " " & _opr & " (" & _fld2 & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _cond_st = _cond_st & " " & _opr & " (" & _fld2 & " like '" & SqlSafeText(TXT_COND_TEXT2.Text) & "%') "
                        Case "END WITH"
                            _cond_st = _cond_st & " " & _opr & " (" & _fld2 & " like '%" & SqlSafeText(TXT_COND_TEXT2.Text) & "') "
                        Case Else
                            Dim _typ2 As String = ListedText(CMB_COND_TYPE2)
                            If _fld2.StartsWith("_") Then
                                _cond_st = _cond_st & " " & _opr & " (ENTRY_TYPE='" & SqlSafeText(_fld2) & "' and AMOUNT" & _typ2 & CStr(Val(TXT_COND_TEXT2.Text)) & ") "
                            Else
                                _cond_st = _cond_st & " " & _opr & " (" & _fld2 & _typ2 & CStr(Val(TXT_COND_TEXT2.Text)) & ") "
                            End If
                    End Select
                End If

                ' A checked combo's EditValue is placed directly into an IN list. Empty text means
                ' nothing is checked and adds no restriction. Each of these blocks appends the
                ' same test to all four WHERE clauses.
                If CMB_BOOK.Text.Trim.Length > 0 Then
                    _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.mnuAcTransID IN (" & CMB_BOOK.EditValue & ")) "
                    _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.mnuAcTransID IN (" & CMB_BOOK.EditValue & ")) "
                    _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.mnuAcTransID IN (" & CMB_BOOK.EditValue & ")) "
                    _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.mnuAcTransID IN (" & CMB_BOOK.EditValue & ")) "
                End If

                If CMB_MENU.Text.Trim.Length > 0 Then
                    _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.MenuType IN (" & CMB_MENU.EditValue & ")) "
                    _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.MenuType IN (" & CMB_MENU.EditValue & ")) "
                    _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.MenuType IN (" & CMB_MENU.EditValue & ")) "
                    _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.MenuType IN (" & CMB_MENU.EditValue & ")) "
                End If

                If cmbchkParty.Text.Trim.Length > 0 Then
                    _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                    _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                    _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                    _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.AcTrnasID IN (" & cmbchkParty.EditValue & ")) "
                End If

                If cmbchkAgent.Text.Trim.Length > 0 Then
                    _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                    _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.BrokerCode IN (" & cmbchkAgent.EditValue & ")) "
                End If

                If CKD_CMB_COMP.Text.Trim.Length > 0 Then
                    _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                    _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                End If

                ' Index 0 keeps rows with UPD='0', 1 also requires a non-zero RecPayAmount, and 2
                ' keeps rows with UPD='1'; any other index adds no UPD test.
                Select Case rbFilters.SelectedIndex
                    Case 0  'NORMAL DATA
                        _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.UPD='0') "
                        _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.UPD='0') "
                        _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.UPD='0') "
                        _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.UPD='0') "
                    Case 1  'DEEMED DATA
                        _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                        _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.`RecPayAmount`<>0) AND (BILL.UPD='0') "
                    Case 2  'UPD DATA
                        _cond_st_bill_where = _cond_st_bill_where & " AND (BILL.UPD='1') "
                        _cond_st_rec_where = _cond_st_rec_where & " AND (BILL.UPD='1') "
                        _cond_st_jrl_where = _cond_st_jrl_where & " AND (BILL.UPD='1') "
                        _cond_st_cb_where = _cond_st_cb_where & " AND (BILL.UPD='1') "
                End Select

            Else
                ' Column-only call: none of the form's filters are read, and every query gets a
                ' condition that can never be true.
                _cond_st_bill_where = " WHERE (1=-1) "
                _cond_st_rec_where = " WHERE (1=-1) "
                _cond_st_jrl_where = " WHERE (1=-1) "
                _cond_st_cb_where = " WHERE (1=-1) "
            End If

            ' The adapter shares the form-wide _CONN, and Using disposes only the adapter, not the
            ' connection.
            Using _adp_rep_Data As New MySqlDataAdapter("REP_PAY_REG", _CONN)
                _adp_rep_Data.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The command timeout is reused from the connection's timeout setting.
                _adp_rep_Data.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout

                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _period)
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_BR_PRC", Val(TXT_BRK_PERC.Text))
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", TXT_REP_TITLE.Text.Trim.ToUpper)

                ' Each WHERE string is sent whole as a text parameter, so each must start with
                ' WHERE for the procedure's SQL to be valid.
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_JOIN", sJoin)

                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_BIL_WHERE", _cond_st_bill_where)
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_REC_WHERE", _cond_st_rec_where)
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_JRL_WHERE", _cond_st_jrl_where)
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_BAL_WHERE", _cond_st_cb_where)

                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_HAVING", _cond_st)
                ' GST type is always sent empty from here.
                _adp_rep_Data.SelectCommand.Parameters.AddWithValue("ST_GST_TYPE", "")

                ' Fill opens the connection if it is closed and closes it again afterwards.
                _adp_rep_Data.Fill(dtTheDataTable)
            End Using

        Catch ex As Exception
            ' The method name in the message marks which call failed. The table is still returned,
            ' empty or partly filled.
            XtraMessageBox.Show("[GetPaymentRegister]" & vbCrLf & ex.Message, My.Application.Info.Title,
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dtTheDataTable
    End Function

    'escapes a text value that is placed inside a quoted SQL literal
    Private Function SqlSafeText(ByVal value As String) As String
        ' Nothing is passed back unchanged.
        If value Is Nothing Then Return value
        ' Backslashes are doubled for MySQL and single quotes are doubled, so "it's a\b" becomes
        ' "it''s a\\b".
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    'returns the text of a combo box only when it is one of the combo's own items
    Private Function ListedText(ByVal cmb As ComboBoxEdit) As String
        ' The comparison is ordinal and case-sensitive, so ">=" matches only an item spelled
        ' exactly ">=".
        Dim value As String = cmb.Text
        For Each item As Object In cmb.Properties.Items
            If String.Equals(Convert.ToString(item), value, StringComparison.Ordinal) Then Return value
        Next
        ' The message carries the rejected text so the user can see which condition was refused.
        Throw New ArgumentException("Invalid condition: " & value)
    End Function
#End Region

#Region "Events"

    ''' <summary>
    ''' Sending Alt+Down opens the drop-down as soon as any of these checked combos gets focus.
    ''' </summary>
    Private Sub cmbchkAccount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbchkParty.Enter, cmbchkAgent.Enter, CKD_CMB_COMP.Enter, CMB_MENU.Enter
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

    ''' <summary>
    ''' Each key press also reopens the drop-down, so typing always happens with the list shown.
    ''' </summary>
    Private Sub cmbchkAccount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbchkParty.KeyPress, cmbchkAgent.KeyPress, CKD_CMB_COMP.KeyPress, CMB_MENU.KeyPress
        System.Windows.Forms.SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing goes through the preview bar's own item instead of a separate print path.
        PrintPreviewBarItem8.PerformClick()
    End Sub

    Private Sub cmbCondCols1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Refreshes the operator list and value box for the first condition to suit the chosen
        ' field's column in _reportTble.
        _COMN_FUNC.SetFilterOperators(CStr(CMB_COND_FLDS1.SelectedItem), CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        ' Same refresh for the second condition. It shares CMB_COND_OPERATR with the first, so a
        ' field change on either side resets that operator list.
        _COMN_FUNC.SetFilterOperators(CStr(CMB_COND_FLDS2.SelectedItem), CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        ' After the designer closes, the report document is rebuilt so the preview shows the
        ' edited layout.
        _xtraPaymntRegrepo.ShowDesignerDialog()
        _xtraPaymntRegrepo.CreateDocument(True)

        ' Layouts are reloaded from the report file so a newly saved design appears in
        ' CMB_LAY_OUT, and the layout control's stored settings are then applied for the selected
        ' layout and user.
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub

    Private Sub CMB_YEAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YEAR.SelectedIndexChanged
        ' The database name is "garretra" plus the year text without hyphens, so "11-22" becomes
        ' "garretra1122".
        Dim _DB_NAME As String = "garretra" & CMB_YEAR.Text.Replace("-", "")
        ' ChangeDatabase switches the shared connection in place, so every later query on _CONN,
        ' including GetPaymentRegister, runs against the chosen year's database.
        _CONN.ChangeDatabase(_DB_NAME)
    End Sub

#End Region


End Class
