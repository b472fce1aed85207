' Builds a register report from the REP_TAKA_REG stored procedure and shows it in the form's print
' preview. The Show button (or F5) calls PrintCall, which gets one table from PopulateData, binds
' it to a new report and hands that report's printing system to the preview. PopulateData takes
' its rows from GetTakaRegister and copies the first company header row onto each of them.
' GetTakaRegister turns the filter controls into WHERE and HAVING text and passes both to the
' procedure as parameters. The form holds one report at a time in _xtraTakaRegrepo; each Show
' replaces it, and closing the form disposes it and closes the connection.
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports GARRETRA.Printer
Imports MySql.Data.MySqlClient

Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports

Partial Public Class xtraTakaReg
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Any exception while releasing the helpers is swallowed, so the Finally block still closes
    ''' the connection and disposes the report.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _reportTble.Dispose()
            _COMN_FUNC = Nothing
            _COMN_CTRLS.Dispose()
            validator = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
            ' The report is Nothing when Show was never pressed, so it is disposed only if it
            ' exists.
            If Not IsNothing(_xtraTakaRegrepo) Then _xtraTakaRegrepo.Dispose()
        End Try
    End Sub
    Private Sub ag_despletter_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Each shortcut fires only with no Ctrl, Shift or Alt held: F9 closes the form, F5 runs Show,
    ''' and Escape flips the filter group between expanded and collapsed.
    ''' </summary>
    Private Sub ag_displetter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F5 Then btnShow.PerformClick()
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.Escape Then _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, Not loutGrpFilers.Expanded)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub conFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_FRM_DT.Enter, TXT_TO_DT.Enter
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' Enter (character code 13) is turned into Tab, so typing a date and pressing Enter moves
    ''' focus on.
    ''' </summary>
    Private Sub conFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_FRM_DT.KeyPress, TXT_TO_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The report is built with the real filters (False) before the layout control state is stored
    ''' under the chosen layout name.
    ''' </summary>
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        PrintCall(False)
        _COMN_FUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub
    ''' <summary>
    ''' With colPopulate True, GetTakaRegister's WHERE matches no rows, so the "no data" message is
    ''' shown instead of a report.
    ''' </summary>
    Private Sub PrintCall(ByVal colPopulate As Boolean)
        Dim rptData As New DataSet

        Try

            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            ' The preview is detached from the old printing system before the old report is
            ' disposed, so it never points at a disposed document.
            If _xtraTakaRegrepo IsNot Nothing Then
                pCtrls.PrintingSystem = Nothing
                _xtraTakaRegrepo.Dispose()
            End If
            _xtraTakaRegrepo = New xtraTakaRegrepo
            rptData.Tables.Clear()

            rptData.Tables.Add(PopulateData(colPopulate))
            ' The XML is written on every run, before the row check, so it is rewritten even when
            ' the result is empty.
            rptData.WriteXml(My.Application.Info.DirectoryPath & "\Reports\TAKAREG\TAKAREG.xml", True)
            If rptData.Tables(0).Rows.Count > 0 Then
                ' A chosen layout is loaded from Reports\TAKAREG\<name>.repx; with none chosen,
                ' AddBands lays out bands over the listed columns and gets PCS, QTY and BAL_QTY as
                ' a separate list.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraTakaRegrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\TAKAREG\" & CMB_LAY_OUT.Text & ".repx")
                End If
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraTakaRegrepo, rptData.Tables(0), {}, {"BILL_DT", "BNO", "BOOK", "PARTY", "ITEM", "TAKA_NO", "PCS", "QTY", "BAL_QTY"}, {"PCS", "QTY", "BAL_QTY"})
                ' The data source is set after any layout is loaded.
                _xtraTakaRegrepo.DataSource = rptData
                pCtrls.PrintingSystem = _xtraTakaRegrepo.PrintingSystem
                _xtraTakaRegrepo.CreateDocument(True)
                ' The filter group collapses only after a report with rows has been built.
                _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The cursor is reset and the wait form closed whether or not building failed.
            Me.Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the company header columns followed by the register columns, each row repeating
    ''' header row 0. Example: 2 header columns and 9 register columns over 5 rows give 11 columns
    ''' and 5 rows. A column name present in both tables makes Columns.Add throw; the message is
    ''' shown and the partly built table is returned.
    ''' </summary>
    Private Function PopulateData(ByVal colPopulate As Boolean) As DataTable
        Dim print_table As New DataTable("TAKAREG")
        Dim rowData As DataRow = Nothing
        Dim headerData As New DataTable
        Dim recSource As New DataTable
        Try
            ' The header is looked up for the selected companies; if that finds no row, the login
            ' company is tried instead.
            headerData = _Services.GetCompanyXReportHeader((CKD_CMB_COMP.EditValue), _CONN, _COMPANYID)
            ' A date that cannot be parsed makes GetTakaRegister throw before its own Try, so the
            ' message comes from this method's handler.
            recSource = GetTakaRegister(colPopulate)

            If headerData.Rows.Count = 0 Then
                headerData = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If

            For Each col As DataColumn In headerData.Columns
                print_table.Columns.Add(col.ColumnName, col.DataType)
            Next
            For Each col As DataColumn In recSource.Columns
                print_table.Columns.Add(col.ColumnName, col.DataType)
            Next
            For Each row As DataRow In recSource.Rows
                rowData = print_table.NewRow
                ' If the header table still has no rows, Rows(0) throws on the first register row
                ' and the table is returned with columns but no rows.
                For Each col As DataColumn In headerData.Columns
                    rowData.Item(col.ColumnName) = headerData.Rows(0).Item(col.ColumnName)
                Next
                For Each col As DataColumn In recSource.Columns
                    rowData.Item(col.ColumnName) = row.Item(col.ColumnName)
                Next
                print_table.Rows.Add(rowData)
            Next


        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PopulateData]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The sources can be disposed here because their values have already been copied into
            ' print_table.
            recSource.Dispose()
            rowData = Nothing
            headerData.Dispose()
        End Try
        Return print_table
    End Function

    Public Function GetTakaRegister(ByVal ColPopulate As Boolean) As DataTable
        Dim filReco As DataTable = New DataTable("TAKAREG")
        ' Passed to the procedure as pPERDIOD.
        Dim dateRange As String = TXT_FRM_DT.Text & " to " & TXT_TO_DT.Text
        ' Starting with (1=1) lets each later condition be appended with AND or the chosen
        ' operator.
        Dim rowFilter As String = " having (1=1) "
        Dim whereClause As String = ""
        ' Date.Parse follows the current culture; the yyyy/MM/dd text is what goes into the SQL
        ' between-clause.
        Dim frmDt As String = "'" & Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd") & "'"
        Dim toDt As String = "'" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "'"
        Try
            If ColPopulate = False Then
                whereClause = " WHERE (billmaster.BillDate between " & frmDt & " and " & toDt & ") "
                If CHK_PARTY_AC.Text.ToString.Trim.Length > 0 Then
                    If CHK_GROUP.Checked Then
                        ' With the group option checked, the account list comes from
                        ' GetGroupAccounts instead of the selected IDs.
                        whereClause &= " AND (billmaster.AcTrnasID IN (" & _COMN_FUNC.GetGroupAccounts(CHK_PARTY_AC.EditValue, _CONN) & ")) "
                    Else
                        whereClause &= " AND (billmaster.AcTrnasID IN (" & CHK_PARTY_AC.EditValue & ")) "
                    End If

                End If
                If CKD_CMB_COMP.Text.ToString.Trim.Length > 0 Then
                    whereClause &= " AND (billmaster.CoID IN (" & CKD_CMB_COMP.EditValue & ")) "
                End If
                If CHK_CMB_MENUS.Text.ToString.Trim.Length > 0 Then
                    whereClause &= " AND (billmaster.`MenuType` IN (" & CHK_CMB_MENUS.EditValue & ")) "
                End If

                ' Condition 1 is skipped when its field reads NONE. The four text types build LIKE
                ' patterns: CONTAINS gives %text%, COMPARE gives text, START WITH gives text% and
                ' END WITH gives %text. DATE COMPARE tests equality on a yyyy/MM/dd date.
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS"
                            rowFilter &= " AND (" & CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            rowFilter &= " AND (" & CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            rowFilter &= " AND (" & CMB_COND_FLDS1.Text & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            rowFilter &= " AND (" & CMB_COND_FLDS1.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "%') "

                        Case "END WITH"
                            rowFilter &= " AND (" & CMB_COND_FLDS1.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT1.Text) & "') "
                        ' Any other type is used as the operator itself, with Val of the text as
                        ' the number. Example: field QTY, type ">" and text "12.5" give " AND
                        ' (QTY>12.5) "; non-numeric text gives 0.
                        Case Else
                            ' A field whose name starts with "_" is matched against ENTRY_TYPE,
                            ' and its number is compared with AMOUNT.
                            If CMB_COND_FLDS1.Text.StartsWith("_") Then

                                rowFilter &= " AND (" & "ENTRY_TYPE='" & MySqlHelper.EscapeString(CMB_COND_FLDS1.Text) & "' and " & "AMOUNT" & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                            Else
                                rowFilter &= " AND (" & CMB_COND_FLDS1.Text & CMB_COND_TYPE1.Text & Val(TXT_COND_TEXT1.Text) & ") "
                            End If

                    End Select
                End If
                ' Condition 2 uses the same types but is joined with the operator chosen in
                ' CMB_COND_OPERATR instead of AND.
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE"
                            rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE"
                            rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "%') "

                        Case "END WITH"
                            rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & " like '%" & MySqlHelper.EscapeString(TXT_COND_TEXT2.Text) & "') "
                        Case Else
                            If CMB_COND_FLDS2.Text.StartsWith("_") Then
                                rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & "ENTRY_TYPE='" & MySqlHelper.EscapeString(CMB_COND_FLDS2.Text) & "' and " & "AMOUNT" & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                            Else
                                rowFilter &= " " & CMB_COND_OPERATR.Text & " (" & CMB_COND_FLDS2.Text & CMB_COND_TYPE2.Text & Val(TXT_COND_TEXT2.Text) & ") "
                            End If

                    End Select

                End If
                ' Index 0 keeps only bills whose takacleared flag is '0'; index 1 adds nothing.
                Select Case rbFilters.SelectedIndex
                    Case 0
                        whereClause &= " AND (billmaster.takacleared='0') "
                    Case 1
                End Select
                If rbFilters.SelectedIndex = 0 Then
                    ' Wraps the earlier conditions in parentheses behind BAL_QTY<>0, so an OR from
                    ' condition 2 cannot bypass it. Example: " having (1=1)  AND (QTY>5) " becomes
                    ' " having (BAL_QTY<>0) AND ((1=1)  AND (QTY>5) ) ".
                    rowFilter = " having (BAL_QTY<>0) AND (" & rowFilter.Substring(" having ".Length) & ") "
                End If
            Else
                ' (1=-1) matches no row, so only the procedure's column structure comes back.
                whereClause = " WHERE (1=-1) "
            End If
            Using cmd As New MySqlDataAdapter("REP_TAKA_REG", _CONN)
                cmd.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The command timeout reuses the connection's timeout value.
                cmd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                cmd.SelectCommand.Parameters.AddWithValue("pWHERE", whereClause)
                cmd.SelectCommand.Parameters.AddWithValue("pHAVING", rowFilter)
                cmd.SelectCommand.Parameters.AddWithValue("pPERDIOD", dateRange)
                cmd.SelectCommand.Parameters.AddWithValue("pTITLE", TXT_REP_TITLE.Text)
                cmd.Fill(filReco)

            End Using

        Catch ex As Exception
            ' After a failure, the message is shown and the table is returned empty or partly
            ' filled.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTakaRegister]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return filReco
    End Function

    ''' <summary>
    ''' Alt+Down opens the checked dropdown on entry and again on every key press.
    ''' </summary>
    Private Sub cmbchkAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_PARTY_AC.Enter, CKD_CMB_COMP.Enter
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub cmbchkAccount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CHK_PARTY_AC.KeyPress, CKD_CMB_COMP.KeyPress
        SendKeys.Send("%{DOWN}")
    End Sub

    ''' <summary>
    ''' The Print button runs the preview bar's item, so both do the same thing.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        PrintPreviewBarItem8.PerformClick()
    End Sub

    Private Sub cmbCondCols1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Condition operators are refreshed for the newly selected field, using _reportTble.
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)

    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)


    End Sub
    ''' <summary>
    ''' After the designer closes, the document is rebuilt, the layout list is reloaded and the
    ''' layout control state is stored again.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        XtraReportDesignerExtensions.ShowDesignerDialog(_xtraTakaRegrepo)
        _xtraTakaRegrepo.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(Me.layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub
End Class
