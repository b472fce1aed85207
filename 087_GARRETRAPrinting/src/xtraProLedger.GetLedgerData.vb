' Turns the product ledger form's filter controls into SQL text and runs the stored procedure
' REP_PRO_LEDGER on the form's shared connection. Condition rows become the HAVING text, and the
' company, party, menu, item, group, description, batch and brand lists become the WHERE text.
' With ColPopulate True the WHERE can never match, so only the columns come back, and SetCtrls
' uses these to fill the condition lists. The event handlers here run previews, save control
' values, change layouts and switch the connection's database when the year changes.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI

Partial Public Class xtraProLedger
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Nothing gives an empty string. For example, O'Neil becomes O''Neil and a\b becomes a\\b, so
    ''' the text stays inside its quoted SQL literal.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' The typed text is returned only when it matches a listed item, ignoring case, and it keeps
    ''' the casing as typed. Field names and operators are placed into the SQL unquoted, so any
    ''' other text throws here, and GetLedgerData shows the error and returns an empty table.
    ''' </summary>
    Private Function GetListedText(ByVal combo As ComboBoxEdit) As String
        Dim value As String = combo.Text
        For Each item As Object In combo.Properties.Items
            If item IsNot Nothing AndAlso String.Equals(item.ToString(), value, StringComparison.OrdinalIgnoreCase) Then
                Return value
            End If
        Next
        Throw New ArgumentException("'" & value & "' is not one of the available choices.")
    End Function

    ''' <summary>
    ''' Any failure, including parse errors in dates or conditions, shows a message and returns the
    ''' empty table named PRODLDGER with no columns.
    ''' </summary>
    Public Function GetLedgerData(ByVal ColPopulate As Boolean) As DataTable
        Dim result As New DataTable("PRODLDGER")
        Dim _PERIOD As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        ' Starting with (1=1) lets each added condition begin with AND or the chosen operator.
        Dim _WHERE_COND As String = " having (1=1) "
        Dim _WHERE_CLAUSE As String = ""
        Try
            If ColPopulate = False Then
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Dim _FLD1 As String = GetListedText(CMB_COND_FLDS1)
                    Dim _TYPE1 As String = GetListedText(CMB_COND_TYPE1)
                    Select Case _TYPE1.ToUpper
                        Case "CONTAINS"
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & " like '%" & EscapeSqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & " like '" & EscapeSqlText(TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            ' The text is parsed in the current culture and sent as yyyy/MM/dd.
                            ' Text that cannot be parsed throws.
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & "='" & DateTime.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & " like '" & EscapeSqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH"
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & " like '%" & EscapeSqlText(TXT_COND_TEXT1.Text) & "') "
                        ' Any other type text is used as the comparison operator itself. For
                        ' example, field QTY, type ">" and text "12.5abc" give "(QTY>12.5)",
                        ' because Val stops at the first non-numeric character. Empty text gives
                        ' 0.
                        Case Else
                            _WHERE_COND = _WHERE_COND & " AND (" & _FLD1 & _TYPE1 & Val(TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Dim _FLD2 As String = GetListedText(CMB_COND_FLDS2)
                    Dim _TYPE2 As String = GetListedText(CMB_COND_TYPE2)
                    ' The second condition is joined by the listed operator text rather than a
                    ' fixed AND.
                    Dim _OPERATR As String = GetListedText(CMB_COND_OPERATR)
                    Select Case _TYPE2.ToUpper
                        Case "CONTAINS"
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & " like '%" & EscapeSqlText(TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE"
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & " like '" & EscapeSqlText(TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE"
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & "='" & DateTime.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & " like '" & EscapeSqlText(TXT_COND_TEXT2.Text) & "%') "
                        Case "END WITH"
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & " like '%" & EscapeSqlText(TXT_COND_TEXT2.Text) & "') "
                        Case Else
                            _WHERE_COND = _WHERE_COND & " " & _OPERATR & " (" & _FLD2 & _TYPE2 & Val(TXT_COND_TEXT2.Text) & ") "
                    End Select
                End If
                ' Index 0 applies no flag filter. Index 1 wants takacleared or upd equal to '1',
                ' and any other index wants either one equal to '0'.
                Select Case CMB_FILTERS.SelectedIndex
                    Case 0
                        _WHERE_CLAUSE = "where (1=1) "
                    Case 1
                        _WHERE_CLAUSE = "where (billmaster.takacleared='1' or billmaster.upd='1') "
                    Case Else
                        _WHERE_CLAUSE = "where (billmaster.takacleared='0' or billmaster.upd='0') "
                End Select
                ' Each checked list's EditValue goes straight into an IN list. Empty text leaves
                ' that list unrestricted.
                If CKD_CMB_COMP.Text.Trim.Length > 0 Then
                    _WHERE_CLAUSE &= " and (btrans.companyid in (" & CKD_CMB_COMP.EditValue & ")) "
                End If
                If CKD_CMB_PARTY.Text.Trim.Length > 0 Then
                    _WHERE_CLAUSE &= " and (billmaster.actrnasid in (" & CKD_CMB_PARTY.EditValue & ")) "
                End If
                If CKD_CMB_MENU.Text.Trim.Length > 0 Then
                    ' Menu types -100 and 8 are always added whenever any menu is checked.
                    _WHERE_CLAUSE &= " and (billmaster.menutype in (" & CKD_CMB_MENU.EditValue & ",-100,8" & ")) "
                End If
                If CHK_CMB_PROD.Text.Trim.Length > 0 Then
                    _WHERE_CLAUSE &= " and (btrans.itemcode in (" & CHK_CMB_PROD.EditValue & ")) "
                End If
                If CMB_PROGRP.Text.Trim.Length > 0 Then
                    _WHERE_CLAUSE &= " and (itemmaster.subgrpid in (" & CMB_PROGRP.EditValue & ")) "
                End If
                If CHK_DESC2.Text.Trim.Length > 0 Then
                    ' Description, batch and brand values go through GetComaSeperatedString first,
                    ' unlike the id lists above.
                    Dim _COMMA_SEP_STR As String = _COMN_FUNC.GetComaSeperatedString(CHK_DESC2.EditValue)
                    _WHERE_CLAUSE += " and (btrans.desc2 in (" & _COMMA_SEP_STR & ")) "
                End If
                If CkedCmbBatch.Text.Trim.Length > 0 Then
                    Dim _COMMA_SEP_STR As String = _COMN_FUNC.GetComaSeperatedString(CkedCmbBatch.EditValue)
                    _WHERE_CLAUSE += " and (btrans.batchno in (" & _COMMA_SEP_STR & ")) "
                End If
                If ChkdCmbBrand.Text.Trim.Length > 0 Then
                    Dim _COMMA_SEP_STR As String = _COMN_FUNC.GetComaSeperatedString(ChkdCmbBrand.EditValue)
                    _WHERE_CLAUSE += " and (btrans.brand in (" & _COMMA_SEP_STR & ")) "
                End If
            Else
                ' 1=-1 is never true, so the procedure returns its columns with no rows.
                _WHERE_CLAUSE = " WHERE (1=-1) "
            End If
            Using mySqlDA As New MySqlDataAdapter("REP_PRO_LEDGER", _CONN)
                mySqlDA.SelectCommand.CommandType = CommandType.StoredProcedure
                mySqlDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                mySqlDA.SelectCommand.Parameters.AddWithValue("pREPTILE", TXT_REP_TITLE.Text.Trim.ToUpper)
                mySqlDA.SelectCommand.Parameters.AddWithValue("pPERIOD", _PERIOD)
                mySqlDA.SelectCommand.Parameters.AddWithValue("pWHERE", _WHERE_CLAUSE)
                ' Grouping is a single space, and ordering is fixed to bill date and then voucher
                ' number.
                mySqlDA.SelectCommand.Parameters.AddWithValue("pGROUPBY", " ")
                mySqlDA.SelectCommand.Parameters.AddWithValue("pHAVING", _WHERE_COND)
                mySqlDA.SelectCommand.Parameters.AddWithValue("pORDERBY", " ORDER BY TBL.BDT,TBL.VHNO ")
                mySqlDA.SelectCommand.Parameters.AddWithValue("pFROMDT", DateTime.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd"))
                mySqlDA.SelectCommand.Parameters.AddWithValue("pTODT", DateTime.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd"))
                ' This table choice matches the one that CHK_CHLN_CheckedChanged uses for the
                ' batch and brand lists.
                mySqlDA.SelectCommand.Parameters.AddWithValue("pTABLE", IIf(CHK_CHLN.Checked, "ctrans", "btrans"))
                mySqlDA.Fill(result)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetLedgerData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Control values are saved under the current layout name even when PrintCall has shown an
    ''' error, because PrintCall catches its own exceptions.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Me.PrintCall()
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub
    ''' <summary>
    ''' _LOADSAVEDCTRLDATA is true only while xShow loads saved values, and it is passed on so
    ''' SetFilterOperators can tell that load apart from a user change.
    ''' </summary>
    Private Sub cmbCondCols1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, _LOADSAVEDCTRLDATA)
    End Sub
    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, _LOADSAVEDCTRLDATA)
    End Sub
    ''' <summary>
    ''' Nothing happens until a preview has built the report. After the designer closes, the
    ''' document is rebuilt, the layout list is reloaded and the control values are saved under the
    ''' current layout name.
    ''' </summary>
    Private Sub bItemCngLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bItemCngLayout.ItemClick
        If _xtraStockingrepo Is Nothing Then Exit Sub
        _xtraStockingrepo.ShowDesignerDialog()
        _xtraStockingrepo.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub
    ''' <summary>
    ''' Without modifier keys, F9 closes, F5 previews and Escape toggles the layout group header.
    ''' </summary>
    Private Sub xtraProRepo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            _COMN_FUNC.ShowHideLayoutGrpHeader(layoutGrp, Not layoutGrp.Expanded)
        End If
    End Sub
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        PrintPreviewBarItem8.PerformClick()
    End Sub
    ''' <summary>
    ''' The database name reverses the display format of SetAccountingYear, so "1234-5678" becomes
    ''' "garretra12345678". Both dates are then reset to the company period read from the new
    ''' database.
    ''' </summary>
    Private Sub CMB_YEAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YEAR.SelectedIndexChanged
        Try
            Dim _DB_NAME As String = "garretra" & CMB_YEAR.Text.Replace("-", "")
            _CONN.ChangeDatabase(_DB_NAME)
            TXT_FRM_DT.EditValue = _validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            TXT_TO_DT.EditValue = _validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")
        Catch ex As Exception
            XtraMessageBox.Show("Couldn't change the year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' CloseMe disposes the form's objects and closes the shared connection.
    ''' </summary>
    Private Sub xtraProLedger_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub
    ''' <summary>
    ''' The batch and brand lists are reloaded from the table the checkbox selects, so their values
    ''' match the table that GetLedgerData queries.
    ''' </summary>
    Private Sub CHK_CHLN_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CHLN.CheckedChanged
        _COMN_CTRLS.SetBatchNumberCheckedComboEdit(CkedCmbBatch, _CONN, IIf(CHK_CHLN.Checked, "ctrans", "btrans"))
        _COMN_CTRLS.SetBrandCheckedComboEdit(ChkdCmbBrand, _CONN, IIf(CHK_CHLN.Checked, "ctrans", "btrans"))
    End Sub
End Class
