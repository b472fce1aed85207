' Drives a stock-detail report form: it fills the filter controls, runs the REP_STOK_DETAIL stored
' procedure over MySQL, and shows the result in a DevExpress report preview. SetCtrls first runs
' an unfiltered query through PopulateData so the condition-field combos can list the result's
' columns. Each preview then goes through PrintCall, which queries again using filters that
' GetStockData builds from the checked combos and up to two condition rows. PopulateData copies
' the company report-header row onto every data row, so the report receives one flat table. The
' field _reportTble is shared by these methods and the condition handlers, and it is replaced on
' every query.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class xtraProStockDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every setup step succeeds; any exception is shown as a warning and
    ''' gives False.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim _retval As Boolean = False
        Try
            _COMN_CTRLS.SetValuationMethodCombo(CMB_VAL_METHOD)
            ' The date boxes start at the company's period start and end, so an untouched form
            ' reports the whole period.
            TXT_FRM_DT.Text = _validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0)
            TXT_TO_DT.Text = _validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0)
            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID)
            _COMN_CTRLS.SetStockTypeCmbList(CKD_CMB_STKTYPE, _CONN)
            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PRODUCT, _CONN)
            _COMN_CTRLS.SetItemSubGroupCheckedCombo(CHK_CMB_PROGRP, _CONN)
            _COMN_CTRLS.SetItemSizeCmbList(CHK_CMB_PROSIZE, _CONN)
            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE)

            ' The True pass sends no product, group, size or condition filters and asks for stock
            ' type -1; only the column set of its result is used here. It must run before the
            ' combos are filled below, because their SelectedIndexChanged handlers read
            ' _reportTble.
            _reportTble = PopulateData(True)

            ' BeginUpdate/EndUpdate batch the item changes so each combo redraws once. Both combos
            ' get the same list, with "NONE" always at index 0.
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            For Each _dtColumn As DataColumn In _reportTble.Columns
                ' Columns whose names contain "_HEADER" are not offered as condition fields.
                If Not _dtColumn.ColumnName.Contains("_HEADER") Then
                    CMB_COND_FLDS1.Properties.Items.Add(_dtColumn.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(_dtColumn.ColumnName)
                End If
            Next
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()
            ' Selecting index 0 ("NONE") also fires cmbCondCols1/2_SelectedIndexChanged, which set
            ' up the operator combos from _reportTble.
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            _retval = True
        Catch ex As Exception
            _retval = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _retval
    End Function

    ''' <summary>
    ''' Any exception during disposal is swallowed, but the Finally block still closes _CONN when it
    ''' is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _reportTble.Dispose()
            _validator = Nothing
            _Services = Nothing
            _COMN_CTRLS = Nothing
            _COMN_FUNC = Nothing
            MyBase.Dispose()
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub

    Private Sub mskFromDt_Enter(sender As Object, e As EventArgs) Handles TXT_FRM_DT.Enter, TXT_TO_DT.Enter
        ' Moves the caret to the start of the date box whenever it gets focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub mskFromDt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_FRM_DT.KeyPress, TXT_TO_DT.KeyPress
        ' Enter (character code 13) is turned into a Tab, so pressing Enter moves focus to the
        ' next control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnClose_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnClose.KeyDown
        ' With no Ctrl, Shift or Alt held, F9 closes the form and F5 runs a preview, the same keys
        ' the form-level KeyDown handler uses.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                btnPreview.PerformClick()
            End If
        End If
    End Sub

    Private Sub PrintCall()
        Dim xDsRep As DataSet = New DataSet
        Try
            scrnMnger.ShowWaitForm()
            ' The cursor is set to Default both here and in Finally, so it is reset whether or not
            ' printing fails.
            Cursor = Cursors.Default
            If _xtraProReports IsNot Nothing Then
                ' The preview control is detached from the old report before that report is
                ' disposed, so it never holds a disposed printing system.
                pntCtrl.PrintingSystem = Nothing
                _xtraProReports.Dispose()
            End If
            _xtraProReports = New xtraProStockDetailRepo
            xDsRep.Tables.Clear()
            xDsRep.Tables.Add(PopulateData(False))
            ' The dataset is written out as stkdetail.xml in the layout folder on every preview,
            ' even when it has no rows.
            xDsRep.WriteXml(_REPX_PATH & "\stkdetail.xml", CType(-1, XmlWriteMode))
            If xDsRep.Tables(0).Rows.Count > 0 Then
                ' A chosen layout name loads "<name>.repx" from _REPX_PATH. A blank name instead
                ' builds bands from the table, using the nine listed columns.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then _xtraProReports.LoadLayout(_REPX_PATH & "\" & CMB_LAY_OUT.Text & ".repx")
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraProReports, xDsRep.Tables(0), {}, {"DESC1", "ITEM_GROUP", "SIZES", "OPENING", "INWARD", "OUTWARD", "CLOSING", "INW_AMT", "OUT_AMT"})

                _xtraProReports.DataSource = xDsRep
                pntCtrl.PrintingSystem = _xtraProReports.PrintingSystem
                ' CreateDocument(True) builds the pages, and the filter group header is then
                ' collapsed so the preview gets the space.
                _xtraProReports.CreateDocument(True)
                _COMN_FUNC.ShowHideLayoutGrpHeader(layoutGrp, False)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Returns a table named DETALSTKREPO whose columns are the header table's columns followed by
    ''' the stock query's columns. As a side effect, _reportTble is left holding the raw stock
    ''' result.
    ''' </summary>
    Private Function PopulateData(ByVal pColPupulate As Boolean) As DataTable
        Dim _dtTable As New DataTable("DETALSTKREPO")
        Dim _dtHeader As New DataTable
        Dim dtr As DataRow

        Try
            _reportTble.Reset()
            _reportTble.Clear()
            Dim _stock_val As Double = 0.0
            _dtHeader = _Services.GetCompanyXReportHeader(CKD_CMB_COMP.EditValue, _CONN, _COMPANYID)
            _reportTble = GetStockData(pColPupulate)
            ' If the selected companies give no header row, the header of the user's own company
            ' is used instead.
            If _dtHeader.Rows.Count = 0 Then _dtHeader = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            For Each dCol As DataColumn In _dtHeader.Columns
                _dtTable.Columns.Add(dCol.ColumnName, dCol.DataType)
            Next
            For Each dCol As DataColumn In _reportTble.Columns
                _dtTable.Columns.Add(dCol.ColumnName, dCol.DataType)
            Next
            For Each dtr2 As DataRow In _reportTble.Rows
                dtr = _dtTable.NewRow
                ' Each data row receives a copy of header row 0. For example, 50 stock rows
                ' produce 50 rows that all repeat the same header values.
                For Each dCol As DataColumn In _dtHeader.Columns
                    dtr.Item(dCol.ColumnName) = _dtHeader.Rows(0).Item(dCol.ColumnName)
                Next
                For Each dCol As DataColumn In _reportTble.Columns
                    dtr.Item(dCol.ColumnName) = dtr2.Item(dCol.ColumnName)
                Next
                _dtTable.Rows.Add(dtr)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PopulateData]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtr = Nothing
            _dtHeader.Dispose()
        End Try
        Return _dtTable
    End Function

    Private Function EscapeSqlText(ByVal pText As String) As String
        ' Backslashes are doubled before quotes are doubled, so that a text such as O'Neil\
        ' becomes O''Neil\\ and stays inside a quoted SQL literal.
        Return pText.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the trimmed text only when it matches one of the combo's items, ignoring case. Any
    ''' other text throws ArgumentException, which GetStockData catches, so the query is skipped and
    ''' an empty table is returned.
    ''' </summary>
    Private Function GetListedComboText(ByVal pCombo As ComboBoxEdit) As String
        Dim _text As String = pCombo.Text.Trim
        For Each _item As Object In pCombo.Properties.Items
            If String.Equals(Convert.ToString(_item).Trim, _text, StringComparison.OrdinalIgnoreCase) Then Return _text
        Next
        Throw New ArgumentException("[" & pCombo.Name & "] '" & _text & "' is not a value of the list.")
    End Function

    Public Function GetStockData(ByVal ColPopulate As Boolean) As DataTable
        Dim _dtTable As New DataTable()
        Dim _REPORT_PERIOD As String = TXT_FRM_DT.Text + " to " + TXT_TO_DT.Text
        ' Both fragments start with an always-true term, so each filter can simply be appended
        ' with AND or with the chosen connector.
        Dim _having As String = " (1=1) "
        Dim _params As String = " and (1=1) "
        Try
            If ColPopulate = False Then
                ' The EditValue of each checked combo is placed as-is inside an SQL IN (...) list.
                ' The sizes combo's value first goes through GetComaSeperatedString.
                If CHK_CMB_PRODUCT.Text.Trim.Length > 0 Then _params = _params & (" and (btrans.itemcode in (" & CHK_CMB_PRODUCT.EditValue & ")) ")
                If CHK_CMB_PROGRP.Text.Trim.Length > 0 Then _params = _params & (" and (subitemgrp.`TrnasID` in (" & CHK_CMB_PROGRP.EditValue & ")) ")
                If CHK_CMB_PROSIZE.Text.Trim.Length > 0 Then _params = _params & " and (btrans.SIZES in (" + _COMN_FUNC.GetComaSeperatedString(CHK_CMB_PROSIZE.EditValue) + ")) "
                If CMB_COND_FLDS1.Text.ToUpper.Trim <> "NONE" Then
                    Dim _fld1 As String = GetListedComboText(CMB_COND_FLDS1)
                    ' The condition type picks the LIKE pattern: CONTAINS gives %text%, COMPARE
                    ' gives the exact text, START WITH gives text%, and END WITH gives %text.
                    Select Case CMB_COND_TYPE1.Text.ToUpper
                        Case "CONTAINS"
                            _having = _having & " AND (" & _fld1 & " like '%" & EscapeSqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "COMPARE"
                            _having = _having & " AND (" & _fld1 & " like '" & EscapeSqlText(TXT_COND_TEXT1.Text) & "') "
                        Case "DATE COMPARE"
                            ' DATE COMPARE parses the typed text and sends it as yyyy/MM/dd. Text
                            ' that cannot be parsed throws, and the query is skipped.
                            _having = _having & " AND (" & _fld1 & "='" & DateTime.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _having = _having & " AND (" & _fld1 & " like '" & EscapeSqlText(TXT_COND_TEXT1.Text) & "%') "
                        Case "END WITH"
                            _having = _having & " AND (" & _fld1 & " like '%" & EscapeSqlText(TXT_COND_TEXT1.Text) & "') "
                        Case Else
                            ' Any other type uses the combo text itself as the SQL operator, with
                            ' Val of the typed text. For example, field CLOSING, type ">" and text
                            ' "10" give " (1=1)  AND (CLOSING>10) ". Non-numeric text becomes 0.
                            _having = _having & " AND (" & _fld1 & GetListedComboText(CMB_COND_TYPE1) & Val(TXT_COND_TEXT1.Text) & ") "
                    End Select
                End If
                If CMB_COND_FLDS2.Text.ToUpper.Trim <> "NONE" Then
                    Dim _fld2 As String = GetListedComboText(CMB_COND_FLDS2)
                    ' The second condition joins the first through CMB_COND_OPERATR's text, for
                    ' example OR, instead of a fixed AND.
                    Dim _oper As String = GetListedComboText(CMB_COND_OPERATR)
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            _having = _having & " " & _oper & " (" & _fld2 & " like '%" & EscapeSqlText(TXT_COND_TEXT2.Text) & "%') "
                        Case "COMPARE"
                            _having = _having & " " & _oper & " (" & _fld2 & " like '" & EscapeSqlText(TXT_COND_TEXT2.Text) & "') "
                        Case "DATE COMPARE"
                            _having = _having & " " & _oper & " (" & _fld2 & "='" & DateTime.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            _having = _having & " " & _oper & " (" & _fld2 & " like '" & EscapeSqlText(TXT_COND_TEXT2.Text) & "%') "
                        Case "END WITH"
                            _having = _having & " " & _oper & " (" & _fld2 & " like '%" & EscapeSqlText(TXT_COND_TEXT2.Text) & "') "
                        Case Else
                            _having = _having & " " & _oper & " (" & _fld2 & GetListedComboText(CMB_COND_TYPE2) & Val(TXT_COND_TEXT2.Text) & ") "
                    End Select
                End If

            End If
            If CHK_ONCCD.Checked Then
                ' Adds a CASE expression on btrans.ccd to the parameter string whenever CHK_ONCCD
                ' is checked.
                _params = _params & " and case when btrans.ccd=0 then btrans.COMPANYID=1 else btrans.ccd=1 end "
            End If
            Using dadGetData As New MySqlDataAdapter("REP_STOK_DETAIL", _CONN)
                dadGetData.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The command timeout reuses the connection's timeout value.
                dadGetData.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadGetData.SelectCommand.Parameters.AddWithValue("pCOMPANYID", CKD_CMB_COMP.EditValue)
                ' Dates are parsed from the text boxes and sent as yyyy/MM/dd strings. The report
                ' period text is sent unparsed, as "from to to".
                dadGetData.SelectCommand.Parameters.AddWithValue("pFROM_DT", Date.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd"))
                dadGetData.SelectCommand.Parameters.AddWithValue("pTO_DT", Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd"))
                dadGetData.SelectCommand.Parameters.AddWithValue("pORDER_BY", "TBLE.DESC1")
                dadGetData.SelectCommand.Parameters.AddWithValue("pGROUP_BY", "TBLE.ITEM_ID")
                dadGetData.SelectCommand.Parameters.AddWithValue("pREP_PERIOD", _REPORT_PERIOD)
                ' pHAVING carries the condition-combo filters and pPARAMS carries the product,
                ' group, size and ccd filters; each is passed as an SQL fragment string.
                dadGetData.SelectCommand.Parameters.AddWithValue("pHAVING", _having)
                ' pONQTY is 1 when the first option of RB_STK_ON is selected and 0 otherwise.
                dadGetData.SelectCommand.Parameters.AddWithValue("pONQTY", IIf(RB_STK_ON.SelectedIndex = 0, 1, 0))
                If ColPopulate = True Then
                    dadGetData.SelectCommand.Parameters.AddWithValue("pSTKTYPE", -1)
                Else
                    dadGetData.SelectCommand.Parameters.AddWithValue("pSTKTYPE", CKD_CMB_STKTYPE.EditValue)
                End If
                dadGetData.SelectCommand.Parameters.AddWithValue("pREP_TITLE", TXT_REP_TITLE.Text.Trim.ToUpper)
                dadGetData.SelectCommand.Parameters.AddWithValue("pPARAMS", _params)
                dadGetData.Fill(_dtTable)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetStockData]" & vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _dtTable
    End Function

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        PrintCall()
        ' After the preview is built, SetWinRepCtrlData receives the layout control, report tag,
        ' chosen layout name, user and connection.
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub
    Private Sub cmbCondCols1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' SetFilterOperators is given the chosen field, the type and connector combos, the text
        ' box, _reportTble and the _LOADSAVEDCTRLDATA flag.
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, _LOADSAVEDCTRLDATA)
    End Sub
    Private Sub cmbCondCols2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, _LOADSAVEDCTRLDATA)
    End Sub
    Private Sub bItemCngLayout_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bItemCngLayout.ItemClick
        ' Does nothing until at least one preview has created a report.
        If _xtraProReports Is Nothing Then Exit Sub
        DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_xtraProReports)
        ' After the designer closes, the document is rebuilt and the layout list is reloaded, so
        ' edits show in the preview and in the combo.
        _xtraProReports.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    Private Sub xtraProRepo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                btnPreview.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                ' Escape toggles the filter group header between expanded and collapsed.
                _COMN_FUNC.ShowHideLayoutGrpHeader(layoutGrp, Not layoutGrp.Expanded)
            End If
        End If
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Printing is delegated to the preview toolbar's PrintPreviewBarItem8 item.
        PrintPreviewBarItem8.PerformClick()
    End Sub

End Class
