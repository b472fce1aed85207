' Lets the user filter pending bills, then builds a flat table of them and shows it in a report
' preview. SetCtrls fills the filter controls and calls PropulatePendingReport once to learn the
' column names for the two condition combos. btnShow_Click checks the filters and calls
' PrintPreview, which rebuilds the table through PropulatePendingReport and hands it to the report
' and SASPREVIEW. PropulatePendingReport joins company header columns, the GetPendingList columns
' and extra receipt columns, and can expand each bill into one row per receipt using
' GetRecdEntries, GetOnDateBalance and GetPartyBalance. The form fields _reportTble, _xrep_pendlst
' and _CONN are shared across these calls and are released by CloseMe when the form closes.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraReports.UI
Imports System.Windows.Forms

Partial Public Class xtraPartyPendlst
    Inherits XtraForm

#Region "........................Local Procedure................................"

    ''' <summary>
    ''' Fills every filter control and sets its first selection; any exception is shown as a warning
    ''' tagged [SetCtrls] rather than thrown.
    ''' </summary>
    Private Sub SetCtrls()
        Try
            'Change the default highlight mode.
            TAB_CTRL.ShowHeaderFocus = DefaultBoolean.False
            ' Tab headers are hidden, so tab 0 (filters) and tab 1 (preview) are switched only
            ' from code, as PrintPreview does.
            TAB_CTRL.ShowTabHeader = DefaultBoolean.False

            CMB_FILTER.SelectedIndex = 0
            CMB_COMM_MODE.SelectedIndex = 0
            CMB_COMM_WPAY.SelectedIndex = 0
            cmbReportType.SelectedIndex = 0

            ' Only when _CONATURE starts with "AGE", ignoring case, do the commission and
            ' document-by items stay enabled and the document-by list get filled.
            If Mid(_CONATURE, 1, 3).ToUpper <> "AGE" Then
                LAYITM_COMM_MODE.Enabled = False
                LAYITM_COMM_WPAY.Enabled = False
                LAYITM_DOC_BY.Enabled = False
            Else
                AddDocumentBy()
            End If

            ' The from date starts at a fixed value parsed with the current culture; the to date
            ' starts at today.
            txtFromDate.EditValue = DateTime.Parse("01/01/2010")
            txtToDate.EditValue = Now.Date

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, False, 0, Nothing, False)

            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID, "", False, True, "")
            _COMN_CTRLS.SetMenuCheckedCmbList(CMB_MENUS, _CONN, MENUTYPES.BILL_TRANS, _USERID, False, False)
            _COMN_CTRLS.SetAcYearCmbBox(CMB_YEAR, _AccountYear, _CONN, False)

            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkAccount, ACCOUNTHEAD.BOOKS, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkParty, ACCOUNTHEAD.PARTIES, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkPartyGroup, ACCOUNTHEAD.PARTYGROUPS, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(cmbchkAgent, ACCOUNTHEAD.BROKER, _CONN)
            _COMN_CTRLS.SetBillMasterAccountCheckedComboList(CHK_DELIVRYTO, ACCOUNTHEAD.DELIVERY_TO, _CONN)


            _COMN_CTRLS.SetStateCheckedComboList(cmbchkState, _CONN, False)
            _COMN_CTRLS.SetCityCheckedComboList(cmbchkCity, _CONN)
            _COMN_CTRLS.SetAreaCheckedComboList(cmbchkArea, _CONN)
            _COMN_CTRLS.SetSalesManCheckedComboList(cmbchkSalesMan, _CONN)
            _COMN_CTRLS.SetAccountGroupCheckedCmbList(CMB_AC_GROUPS, _CONN)
            _COMN_CTRLS.SetHateCheckedCmbList(CMB_HASTE, _CONN)

            ' BeginUpdate on both combos is paired with the EndUpdate calls below, so both lists
            ' redraw once after all items are added.
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()

            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            ' The returned table becomes _reportTble, so PropulatePendingReport must already see a
            ' non-Nothing _reportTble here. Its columns (PRMKEY, header, report and receipt
            ' columns) become the condition choices.
            _reportTble = PropulatePendingReport(True)
            For Each dc As DataColumn In _reportTble.Columns
                ' Columns whose name contains "_HEADER" are left out, so "NONE" plus the other
                ' column names make up both lists.
                If Not dc.ColumnName.Contains("_HEADER") Then
                    CMB_COND_FLDS1.Properties.Items.Add(dc.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(dc.ColumnName)
                End If
            Next

            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()

            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0

            txtFromDate.Select()
            txtFromDate.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from FormClosing; the Finally block still releases the report, the table and the
    ''' connection even if Dispose throws, because the Catch swallows the error.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Printer = Nothing
            _COMN_FUNC = Nothing
            _COMN_CTRLS = Nothing
            validator = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_xrep_pendlst) Then
                _xrep_pendlst.Dispose()
            End If

            If Not IsNothing(_reportTble) Then
                _reportTble.Dispose()
            End If

            ' The connection is closed only when it exists and is not already closed, so a second
            ' close is not attempted.
            If Not IsNothing(_CONN) AndAlso _CONN.State <> ConnectionState.Closed Then
                _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills CMB_DOC_BY with "NONE" followed by each distinct, non-empty doc_by from accountmaster,
    ''' upper-cased and in the query's sort order.
    ''' </summary>
    Private Sub AddDocumentBy()
        Dim qry As String = ""
        Dim DT As New DataTable
        Try
            qry = "select DISTINCT accountmaster.`doc_by` from accountmaster HAVING (doc_by<>'') order by accountmaster.`doc_by` ;"
            DT = _Services.ExecuteQuery(qry, _CONN).Tables(0)
            ' Clear runs before BeginUpdate, so only the additions are batched.
            CMB_DOC_BY.Properties.Items.Clear()
            CMB_DOC_BY.Properties.BeginUpdate()
            CMB_DOC_BY.Properties.Items.Add("NONE")
            If DT.Rows.Count > 0 Then
                For Each dr As DataRow In DT.Rows
                    CMB_DOC_BY.Properties.Items.Add(dr("doc_by").ToString.ToUpper)
                Next
            End If
            CMB_DOC_BY.Properties.EndUpdate()
            CMB_DOC_BY.SelectedIndex = 0
        Catch ex As Exception
            XtraMessageBox.Show("[AddDocumentBy]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Sub

#End Region

#Region "........................Control Events................................"

    Private Sub ag_despletter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    ''' <summary>
    ''' F9, F5 and Escape press the close, show and back buttons only when no Ctrl, Shift or Alt key
    ''' is held.
    ''' </summary>
    Private Sub ag_displetter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
            If e.KeyCode = Keys.F5 Then
                btnShow.PerformClick()
            End If
            If e.KeyCode = Keys.Escape Then
                BtnBack.PerformClick()
            End If

        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub conFrom_Enter(sender As Object, e As EventArgs)
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' Character code 13 is Enter, which is turned into a Tab so focus moves to the next control.
    ''' </summary>
    Private Sub conFrom_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Acts only while the filter tab (index 0) is showing; on the preview tab F5 does nothing.
    ''' </summary>
    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If CKD_CMB_COMP.Text.Trim.Length = 0 Then
                CKD_CMB_COMP.Select()
                XtraMessageBox.Show("Select company.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' At least one of book, menu, or a report type other than the first entry is required.
            ' For example, with no book or menu and report type index 0, the preview is refused.
            If cmbchkAccount.Text.Trim.Length = 0 And CMB_MENUS.Text.Trim.Length = 0 And cmbReportType.SelectedIndex = 0 Then
                XtraMessageBox.Show("Select book or menu or report type.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cmbchkAccount.Select()
                Exit Sub
            End If

            Call PrintPreview()
            ' The layout control's data is handed to _COMN_FUNC.SetWinRepCtrlData after
            ' PrintPreview, whether or not the preview found rows.
            _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh report over the pending table and opens it in SASPREVIEW, switching to the
    ''' preview tab only when there is at least one row.
    ''' </summary>
    Private Sub PrintPreview()
        Dim DS As New DataSet
        Try
            Cursor = Cursors.WaitCursor
            ' Any report from an earlier preview is disposed before a new one is made, so only one
            ' report object is held at a time.
            If Not IsNothing(_xrep_pendlst) Then _xrep_pendlst.Dispose()
            _xrep_pendlst = New xtraPendlstrepo
            DS.Reset()
            DS.Tables.Add(PropulatePendingReport(False))
            ' The same data is also written to Pending.xml in the layout folder on every run, even
            ' when it has no rows.
            DS.WriteXml(_REPX_PATH & "\Pending.xml", True)
            If DS.Tables(0).Rows.Count > 0 Then
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    ' A chosen layout name is loaded from "<layout folder>\<name>.repx". With no
                    ' name, default bands are built for the nine listed columns instead.
                    _xrep_pendlst.LoadLayout(_REPX_PATH & "\" & CMB_LAY_OUT.Text & ".repx")
                End If
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xrep_pendlst, DS.Tables(0), {}, {"BILL_DT", "BOOK", "BNO", "PARTY", "CITY", "DAYS", "BILL_AMT", "RECD_AMT", "BALANCE"})
                _xrep_pendlst.DataSource = DS

                SASPREVIEW.SetLayoutComboboxEdit = CMB_LAY_OUT
                SASPREVIEW.SetRepxFileFolder = _REPX_PATH
                SASPREVIEW.SetXtraReportClass = _xrep_pendlst

                SASPREVIEW.GeneratePreview(Me, _CONN)
                TAB_CTRL.SelectedTabPageIndex = 1
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintPreview]" & vbNewLine & ex.Message, _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns table PENDGLIST: an auto-numbered PRMKEY from 1, then the company header columns,
    ''' then the GetPendingList columns, then seven receipt columns. colPopulate is passed to
    ''' GetPendingList only. On an exception the partly filled table is still returned after the
    ''' warning.
    ''' </summary>
    Private Function PropulatePendingReport(ByVal colPopulate As Boolean) As DataTable
        Dim dtr As DataRow
        Dim billid As Integer
        Dim billdate As String = Me.txtFromDate.Text & " to " & Me.txtToDate.Text
        Dim recdcount As Integer = 0
        Dim dtrecdtrans As New DataTable

        Dim RetTable As New DataTable("PENDGLIST")
        Dim headerTable As New DataTable
        Dim pk As DataColumn = RetTable.Columns.Add("PRMKEY", GetType(Int32))
        pk.AutoIncrement = True
        pk.AutoIncrementSeed = 1
        pk.AutoIncrementStep = 1

        Try
            headerTable = _Services.GetCompanyXReportHeader(CStr(CKD_CMB_COMP.EditValue), _CONN, _COMPANYID)

            ' Reset drops the old table's columns and rows before it is replaced, so the previous
            ' contents are gone even if GetPendingList fails.
            _reportTble.Reset()
            _reportTble.Clear()
            _reportTble = GetPendingList(colPopulate)

            'to add header rows column.
            For Each dc As DataColumn In headerTable.Columns
                ' Header columns default to "", so rows that do not copy header values still hold
                ' an empty string.
                RetTable.Columns.Add(dc.ColumnName, dc.DataType). _
                    DefaultValue = ""
            Next

            'to add report columns
            For Each dc As DataColumn In _reportTble.Columns
                RetTable.Columns.Add(dc.ColumnName, dc.DataType)
            Next

            'to add extra columns in the table for reports
            RetTable.Columns.Add("RECTRN_CQAMT_COMN", GetType(Double)).DefaultValue = 0
            RetTable.Columns.Add("RECTRN_CQDT_COMN", GetType(String)).DefaultValue = ""
            RetTable.Columns.Add("RECTRN_CQNO_COMN", GetType(String)).DefaultValue = ""
            RetTable.Columns.Add("RECTRN_BANK_COMN", GetType(String)).DefaultValue = ""
            RetTable.Columns.Add("RECTRN_VHNO_COMN", GetType(Int32)).DefaultValue = 0
            RetTable.Columns.Add("RECTRN_BAL_COMN", GetType(Double)).DefaultValue = 0
            RetTable.Columns.Add("PARTY_ACBAL_COMM", GetType(Double)).DefaultValue = 0

            For Each dr As DataRow In _reportTble.Rows
                recdcount = 0
                dtr = RetTable.NewRow

                'to set the header table values
                For Each dc As DataColumn In headerTable.Columns
                    ' Every output row copies the values of the header table's first row, so the
                    ' header table must have a row whenever the report has rows.
                    dtr(dc.ColumnName) = headerTable.Rows(0)(dc.ColumnName)
                Next

                '-To populate and assign the values of _reportTbl DT to RetTable DT.
                For Each dc As DataColumn In _reportTble.Columns
                    dtr(dc.ColumnName) = dr(dc.ColumnName)
                Next

                ' With details on, a bill becomes one row per receipt; with details off, each bill
                ' gives exactly one row, with the party balance filled in.
                If togleDetails.Checked = True Then
                    dtrecdtrans.Reset()
                    dtrecdtrans.Clear()
                    ' The bill id and number are converted to GetRecdEntries' Integer and String
                    ' parameters. A bill id of 0 gives an empty table, which falls to the
                    ' single-row branch below.
                    dtrecdtrans = GetRecdEntries(dr("BIL_ID"), dr("bno"))
                    If dtrecdtrans.Rows.Count > 0 Then
                        For Each dtrs As DataRow In dtrecdtrans.Rows
                            ' The first receipt reuses the fully copied bill row. Each later
                            ' receipt starts a new row that copies only String columns, skipping
                            ' CO_SHRT and BNO. Header, numeric and balance columns then keep their
                            ' defaults.
                            If recdcount > 0 Then
                                dtr = RetTable.NewRow
                                '-To populate and append _reportTbl data for multiple receipts.
                                For Each dc As DataColumn In _reportTble.Columns
                                    ' The first three letters of the type name, "STR", pick out
                                    ' String columns.
                                    If Mid(dc.DataType.Name.ToUpper(), 1, 3).ToUpper = "STR" Then
                                        Select Case dc.ColumnName.ToUpper
                                            Case "CO_SHRT", "BNO"

                                            Case Else
                                                dtr(dc.ColumnName) = dr(dc.ColumnName)

                                        End Select

                                    End If
                                Next
                            End If

                            dtr("RECTRN_CQAMT_COMN") = Val(dtrs("AMT"))
                            dtr("RECTRN_CQDT_COMN") = dtrs("CHQDT")
                            dtr("RECTRN_CQNO_COMN") = dtrs("CHQNO")
                            dtr("RECTRN_BANK_COMN") = dtrs("BANK")
                            dtr("RECTRN_VHNO_COMN") = dtrs("VHNO")
                            ' Only the first receipt row of a bill gets a balance. For example, a
                            ' bill with three receipts gives three rows: the first with the bill
                            ' values and balance, the other two with RECTRN_BAL_COMN at its
                            ' default 0.
                            If recdcount = 0 Then
                                ' With filter index 7 the balance is recalculated for the chosen
                                ' date range by GetOnDateBalance; otherwise the bill's BALANCE
                                ' column is used.
                                If CMB_FILTER.SelectedIndex = 7 Then
                                    dtr("RECTRN_BAL_COMN") = GetOnDateBalance(dr("BIL_ID"))
                                Else
                                    dtr("RECTRN_BAL_COMN") = dr("BALANCE")
                                End If
                                recdcount = 1
                            End If

                            RetTable.Rows.Add(dtr)

                        Next

                    Else
                        ' No receipt rows came back, so the bill's own RECD_ fields fill the
                        ' receipt columns and one row is added.
                        dtr("RECTRN_CQAMT_COMN") = Val(dr("RECD_AMT"))
                        If IsDate(dr("RECD_DT")) Then
                            ' A RECD_DT whose year is 1979 is shown as an empty string, as is any
                            ' value IsDate rejects.
                            If Mid(DateTime.Parse(dr("RECD_DT")).ToString("yyyy/MM/dd"), 1, 4) = "1979" Then
                                dtr("RECTRN_CQDT_COMN") = ""
                            Else
                                dtr("RECTRN_CQDT_COMN") = dr("RECD_DT")
                            End If
                        Else
                            dtr("RECTRN_CQDT_COMN") = ""
                        End If

                        dtr("RECTRN_CQNO_COMN") = dr("RECD_CHQ")
                        dtr("RECTRN_BANK_COMN") = ""
                        dtr("RECTRN_VHNO_COMN") = dr("RECD_VH")

                        If CMB_FILTER.SelectedIndex = 7 Then
                            dtr("RECTRN_BAL_COMN") = GetOnDateBalance(dr("BIL_ID"))
                        Else
                            dtr("RECTRN_BAL_COMN") = dr("BALANCE")
                        End If
                        RetTable.Rows.Add(dtr)
                    End If
                Else
                    dtr("RECTRN_CQAMT_COMN") = Val(dr("RECD_AMT"))
                    If IsDBNull(dr("PARTY_ID")) = True Then
                        dtr("PARTY_ACBAL_COMM") = 0
                    Else
                        ' One GetPartyBalance query runs per bill; a DBNull PARTY_ID gives 0
                        ' without a query. In detail mode PARTY_ACBAL_COMM stays at its default 0.
                        dtr("PARTY_ACBAL_COMM") = GetPartyBalance(dr("PARTY_ID"))
                    End If
                    If IsDate(dr("RECD_DT")) Then
                        If Mid(DateTime.Parse(dr("RECD_DT")).ToString("yyyy/MM/dd"), 1, 4) = "1979" Then
                            dtr("RECTRN_CQDT_COMN") = ""
                        Else
                            dtr("RECTRN_CQDT_COMN") = dr("RECD_DT")
                        End If
                    Else
                        dtr("RECTRN_CQDT_COMN") = ""
                    End If

                    dtr("RECTRN_CQNO_COMN") = dr("RECD_CHQ")
                    dtr("RECTRN_BANK_COMN") = ""
                    dtr("RECTRN_VHNO_COMN") = dr("RECD_VH")
                    dtr("RECTRN_BAL_COMN") = dr("BALANCE")

                    RetTable.Rows.Add(dtr)

                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PropulatePendingReport]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtr = Nothing
            dtrecdtrans.Dispose()
            headerTable.Dispose()
        End Try
        Return RetTable
    End Function


    ''' <summary>
    ''' Returns total debit minus total credit in garretra for the account id. No entries means the
    ''' GROUP BY yields no row, so 0.0 is returned; errors also return 0.0 after a warning.
    ''' </summary>
    Private Function GetPartyBalance(partyid As Integer) As Double
        Dim balance As Double = 0.0
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            qry = "select ifnull(sum(dramount)-sum(cramount),0) as bal from garretra where (garretra.actrnasid=" & partyid & ") group by garretra.actrnasid;"
            dt = _COMN_FUNC.GetData(qry, _CONN, False)
            If dt.Rows.Count > 0 Then
                balance = Val(dt.Rows(0)("bal"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetPartyBalance]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return balance
    End Function

    ''' <summary>
    ''' Returns one row per receipt posted against the bill, ordered by receipt date, with columns
    ''' CHQDT, CHQNO, AMT, BALANCE, VHNO and BANK. A bill id of 0 or a query error gives an empty
    ''' table.
    ''' </summary>
    Private Function GetRecdEntries(billid As Integer, billno As String) As DataTable
        Dim dt As New DataTable
        Dim qry As String = ""
        Dim strDates As String = ""
        Try
            ' Dates are parsed from the text boxes with the current culture and formatted
            ' yyyy/MM/dd for the query. For example, a range of one month gives BETWEEN
            ' 'yyyy/MM/01' and 'yyyy/MM/31' in that form.
            If CMB_FILTER.SelectedIndex = 7 Then
                strDates = " and (`recdtrn_trans`.`BillOrChqDate` BETWEEN '" & DateTime.Parse(Me.txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(Me.txtToDate.Text).ToString("yyyy/MM/dd") & "') "
            End If
            ' The left joins keep the bill row when it has no receipts, and IFNULL then falls back
            ' to billmaster fields. With filter index 7 the date test sits in WHERE, so such a
            ' bill returns no row.
            If billid <> 0 Then
                qry = "SELECT CAST(IFNULL(DATE_FORMAT(recdtrn_trans.BillOrChqDate,'%d/%m/%Y'),(CASE WHEN YEAR(DATE(billmaster.RECD_DT))=1979 THEN SPACE(1) ELSE date_format(date(billmaster.RECD_DT),'%d/%m/%Y') END)) AS CHAR) AS CHQDT, " & _
                                "IFNULL(recdtrn_trans.BillOrCheqNo,billmaster.RECD_CHQ) AS CHQNO, " & _
                                "IFNULL(ABS((recdtrn_trans.DrAmount-recdtrn_trans.CrAmount)),billmaster.RecPayAmount) AS AMT, " & _
                                "IFNULL(recdtrn_trans.Balance,((billmaster.NetAmount+billmaster.TOT_AL)-ABS((recdtrn_trans.DrAmount-recdtrn_trans.CrAmount))-billmaster.RG_PAID)) AS BALANCE, " & _
                                "IFNULL(recdtrn.VoucherNo,billmaster.RECD_VH) AS VHNO, " & _
                                "IFNULL(recdtrn.BANK,SPACE(1)) AS BANK FROM billmaster" & _
                                " LEFT JOIN recdtrn_trans ON (billmaster.TrnasID = recdtrn_trans.BillID) and (recdtrn_trans.TypeID<0)" & _
                                " LEFT JOIN recdtrn ON (recdtrn_trans.SlipID = recdtrn.TrnasID) " & _
                                "WHERE (billmaster.TrnasID = " & billid & ") " & strDates & " ORDER BY recdtrn_trans.BillOrChqDate;"
                dt = _Services.ExecuteQuery(qry, _CONN).Tables(0)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetRecdEntries]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the bill's net amount plus TOT_AL, minus receipts dated inside the form's range and
    ''' minus RG_PAID. A bill id of 0, no row or an error gives 0.0.
    ''' </summary>
    Private Function GetOnDateBalance(billid As Integer) As Double
        Dim balance As Double = 0.0
        Dim dtBAL As New DataTable
        Dim qry As String = ""
        Dim strDates As String = ""
        Try
            strDates = " and (`recdtrn_trans`.`BillOrChqDate` BETWEEN '" & DateTime.Parse(Me.txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(Me.txtToDate.Text).ToString("yyyy/MM/dd") & "') "
            If billid <> 0 Then
                ' For example, NetAmount 10000, TOT_AL 500, receipts totalling 4000 and RG_PAID
                ' 200 give 10500 - (4000 + 200) = 6300. A bill with no receipts in the date range
                ' still returns its row, with its full amount less RG_PAID.
                qry = "SELECT ((billmaster.NetAmount+billmaster.TOT_AL)-(ifnull(ABS(sum(recdtrn_trans.DrAmount)-sum(recdtrn_trans.CrAmount)),0)+billmaster.RG_PAID)) as BALANCE" & _
                            " FROM billmaster LEFT JOIN recdtrn_trans ON (billmaster.TrnasID = recdtrn_trans.BillID) and (recdtrn_trans.`TypeID`<0)" & strDates & _
                            " WHERE (billmaster.TrnasID = " & billid & ") group by billmaster.TrnasID ;"
                dtBAL = _Services.ExecuteQuery(qry, _CONN).Tables(0)
                If dtBAL.Rows.Count > 0 Then
                    ' CDbl is used here, while GetPartyBalance uses Val, so the BALANCE value must
                    ' convert to Double.
                    balance = CDbl(dtBAL.Rows(0)("BALANCE"))
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetOnDateBalance]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtBAL.Dispose()
        End Try
        Return balance
    End Function

#End Region

End Class
