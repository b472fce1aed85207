' Builds a bill-and-item register report that can be filtered and sorted, and shows it in a
' preview. SetCtrls runs GetBillData with ColPopulate True, which returns no rows but the full
' column set, and those column names fill the condition and sort combos. On Preview, PrintCall
' asks PopulateData for rows. PopulateData calls GetBillData(False), which builds a WHERE from the
' dates and checked lists, a HAVING from up to two field conditions and an ORDER BY, and then puts
' the company header onto every row. The table is written to XML, bound to a new report object and
' laid out from a saved .repx file or from generated bands. SetCtrls must fill _reportTble before
' the condition handlers or GetColDataType read it.
Imports System.Windows
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services

Partial Public Class xtraProRegchaln
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Returns True only when every step succeeds. Any exception skips the remaining steps, shows
    ''' the method name with the message, and returns False.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim BoolRet As Boolean = False
        Try
            cmbSortType.SelectedIndex = 0
            ' The date boxes start at the company period bounds. GetBillData reads both with
            ' Date.Parse, so they must hold valid dates.
            mskfrmDt.Text = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            mskTodt.Text = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")
            _COMN_CTRLS.SetCompanyCheckedCmbList(cmbCompany, _COMPANYID, _CONN, _USERID, "", False, True, "")
            _COMN_CTRLS.SetMenuCheckedCmbList(cmbBook, _CONN, Enumerations.MENUTYPES.All, _USERID, False, False)
            _COMN_CTRLS.SetAccountCheckedCmbList(cmbAccounts, _CONN, Enumerations.ACCOUNTTYPES.All, "")
            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PRODCT, _CONN, "")

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, False, 0, Nothing, False)

            ' With ColPopulate True the WHERE becomes (1=-1), so no rows come back but the columns
            ' match the real report query. On failure GetBillData returns Nothing, and the column
            ' loop below then throws into the Catch.
            _reportTble = GetBillData(True)

            Me.CMB_COND_FLDS1.Properties.BeginUpdate()
            Me.CMB_COND_FLDS1.Properties.Items.Clear()

            Me.CMB_COND_FLDS2.Properties.BeginUpdate()
            Me.CMB_COND_FLDS2.Properties.Items.Clear()

            Me.cmbSortCols.Properties.BeginUpdate()
            Me.cmbSortCols.Properties.Items.Clear()

            ' NONE is item 0 in all three combos. GetBillData skips a condition or sort whose text
            ' is NONE, so selecting index 0 below turns them all off.
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            cmbSortCols.Properties.Items.Add("NONE")
            For Each CLM As DataColumn In _reportTble.Columns
                ' Columns whose names contain _HEADER (ITEM_HEADER, PARTY_HEADER, MONTH_HEADER)
                ' are not offered for filtering or sorting. They are still in the report data.
                If Not CLM.ColumnName.Contains("_HEADER") Then
                    CMB_COND_FLDS1.Properties.Items.Add(CLM.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(CLM.ColumnName)
                    cmbSortCols.Properties.Items.Add(CLM.ColumnName)
                End If
            Next
            Me.CMB_COND_FLDS1.Properties.EndUpdate()
            Me.CMB_COND_FLDS2.Properties.EndUpdate()
            Me.cmbSortCols.Properties.EndUpdate()

            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            cmbSortCols.SelectedIndex = 0
            BoolRet = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return BoolRet
    End Function

    Private Sub mskfrmDt_Enter(sender As Object, e As EventArgs) Handles mskfrmDt.Enter, mskTodt.Enter
        ' Entering either date box moves the caret to the first character of the mask.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub mskfrmDt_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles mskfrmDt.KeyPress, mskTodt.KeyPress
        ' Enter (character 13) is turned into Tab, so focus moves to the next control.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub


    ''' <summary>
    ''' Builds a new report on each call. The old report is detached from pCtrl before it is
    ''' disposed, so the viewer never holds a disposed printing system.
    ''' </summary>
    Private Sub PrintCall()
        Dim RepDtSet As DataSet = New DataSet()
        Try
            ' The Finally block closes this wait form on every path, including the Exit Sub when
            ' there is no data.
            scrnMnger.ShowWaitForm()
            Me.Cursor = Cursors.Default
            If _xtraFindItemrepo IsNot Nothing Then
                pCtrl.PrintingSystem = Nothing
                _xtraFindItemrepo.Dispose()
            End If
            _xtraFindItemrepo = New xtraProRegbilsrepo
            RepDtSet.Tables.Clear()
            RepDtSet.Tables.Add(PopulateData())
            ' The XML file is written before the row check, so it is refreshed even when the
            ' result is empty. It sits in the same folder the .repx layouts load from.
            RepDtSet.WriteXml(My.Application.Info.DirectoryPath & "\Reports\PRORGCLAN\PRORGCLAN.xml", True)
            If RepDtSet.Tables(0).Rows.Count > 0 Then
                ' A chosen layout name is loaded from <name>.repx in the Reports\PRORGCLAN folder.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraFindItemrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\PRORGCLAN\" & CMB_LAY_OUT.Text & ".repx")
                End If
                ' Only when no layout is chosen are the table and the listed column names passed
                ' to ReportBands.AddBands.
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraFindItemrepo, RepDtSet.Tables(0), {}, {"BIL_DT", "VHNO", "BILL", "PARTY_ACCOUNT", "ITEM", "BPCS", "BQTY", "rate", "amount"})
                _xtraFindItemrepo.DataSource = RepDtSet
                pCtrl.PrintingSystem = _xtraFindItemrepo.PrintingSystem
                ' After the pages are built, False is passed to hide the filter group header.
                ' Escape toggles it back.
                _xtraFindItemrepo.CreateDocument(True)

                _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, False)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

    ''' <summary>
    ''' Each output row is the first company-header row followed by one bill row. For example, a
    ''' 5-column header and a 60-column bill table with 200 rows give 200 rows of 65 columns. If a
    ''' column name appears in both tables, Columns.Add throws, the message is shown, and the table
    ''' built so far is returned.
    ''' </summary>
    Private Function PopulateData() As DataTable
        Dim FinalTable As New DataTable("PRORGCLAN")
        Dim CoRepTable As New DataTable
        Dim BillTable As DataTable = New DataTable
        Dim row As DataRow
        Try
            ' The header is read for the companies checked in cmbCompany. If that returns no rows,
            ' it falls back to _COMPANYID.
            CoRepTable = _Services.GetCompanyXReportHeader(cmbCompany.EditValue, _CONN, _COMPANYID)
            ' GetBillData returns Nothing on failure, and the column loop then throws into the
            ' Catch. The Finally block allows for a Nothing BillTable.
            BillTable = GetBillData(False)
            If CoRepTable.Rows.Count = 0 Then
                CoRepTable = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If
            For Each col As DataColumn In CoRepTable.Columns
                FinalTable.Columns.Add(col.ColumnName, col.DataType)
            Next
            For Each col As DataColumn In BillTable.Columns
                FinalTable.Columns.Add(col.ColumnName, col.DataType)
            Next

            For Each dr As DataRow In BillTable.Rows
                row = FinalTable.NewRow()
                For Each col As DataColumn In CoRepTable.Columns
                    row(col.ColumnName) = CoRepTable.Rows(0)(col.ColumnName)
                Next
                For Each col As DataColumn In BillTable.Columns
                    row(col.ColumnName) = dr(col.ColumnName)
                Next
                FinalTable.Rows.Add(row)
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Both source tables are disposed here. FinalTable already holds copied values, so it
            ' stays usable.
            If BillTable IsNot Nothing Then BillTable.Dispose()
            row = Nothing
            CoRepTable.Dispose()
        End Try
        Return FinalTable
    End Function

    ''' <summary>
    ''' Selects billmaster joined to its item rows in ctrans, with left joins to party, broker,
    ''' transporter, haste, and the purchase bill each item came from (ctrans.in_bill_id) with its
    ''' account. On any failure inside the Try it shows a message and returns Nothing, so callers
    ''' must allow for Nothing.
    ''' </summary>
    Public Function GetBillData(ByVal ColPopulate As Boolean) As DataTable
        ' These initializers run before the Try. Date.Parse on a date box without a valid date
        ' therefore throws to the caller. The default WHERE covers BillDate from the first date to
        ' the second inclusive, in yyyy/MM/dd form. HAVING starts as (1=1) so conditions can
        ' always be appended.
        Dim RetDataTable As New DataTable, SQLQurey As String = "", _
            SQLWhereCondt As String = " WHERE (billmaster.`BillDate` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') ", _
            SQLHavingCondt As String = " having (1=1) ", SQLOrderBy As String = " ORDER BY billmaster.`BillDate`,billmaster.Bill;", _
            PeriodStat As String = mskfrmDt.Text & " to " & mskTodt.Text
        Dim SQLParams As New List(Of MySqlParameter)
        Try
            ' Derived columns: BQTY = PQTY - SQTY, so PQTY 100 and SQTY 35 give 65, and BPCS =
            ' PPCS - SPCS. ITEM_HEADER pads ITEMCODE to five digits, so code 42 gives DESC1_00042.
            ' MONTH_HEADER is yyyymm. LR_DT is a dd/mm/yyyy string, or a single space when the LR
            ' date's year is 1979. ctrans.* adds every ctrans column after the aliases.
            SQLQurey = "SELECT " & _
                    "@REPO_PERIOD AS REPO_PERIOD," & _
                     "@REPO_TITLE AS REPO_TITLE," & _
                    "accountmaster.AcName AS PARTY_ACCOUNT," & _
                    "accountmaster.CityName AS PARTY_CITY," & _
                        "CAST(CONCAT(ctrans.DESC1,'_',LPAD(ctrans.ITEMCODE,5,'0')) AS CHAR) AS ITEM_HEADER," & _
                        "CAST(CONCAT(accountmaster.AcName,'_',LPAD(accountmaster.TrnasID,10,'0')) AS CHAR) AS PARTY_HEADER," & _
                        "billmaster.VoucherNo AS VHNO," & _
                    "billmaster.Bill AS BILL," & _
                        "billmaster.`BillDate` AS BIL_DT," & _
                        "ctrans.SRNO AS SRNO,billmaster.Remarks AS BIL_REMARK," & _
                    "ctrans.DESC1 AS ITEM, " & _
                    "ctrans.DESC2 AS ITEM_DESC," & _
                    "ctrans.ITEM_SCREEN_NAME AS SCREEN," & _
                    "ctrans.ITEM_PRINT_NAME AS PRINT_NAME," & _
                    "ctrans.DESG AS DESIGN," & _
                    "ctrans.PCS," & _
                    "ctrans.QTY," & _
                    "ctrans.CUT," & _
                    "ctrans.RATE," & _
                    "ctrans.AMOUNT," & _
                    "ctrans.PARTY," & _
                    "ctrans.BAL," & _
                    "ctrans.PRATE AS PURCH_RATE," & _
                    "ctrans.SRATE AS SALE_RATE," & _
                    "ctrans.MRP AS MRP," & _
                    "ctrans.SQTY," & _
                    "ctrans.PQTY," & _
                    "ctrans.SPCS," & _
                    "ctrans.PPCS," & _
                    "(ctrans.PQTY-ctrans.SQTY) AS BQTY," & _
                    "ctrans.WRATE AS WHOLE_RATE," & _
                    "ctrans.RRATE AS RETAIL_RATE," & _
                    "ctrans.SMAN AS SALES_MAN," & _
                    "(ctrans.PPCS-ctrans.SPCS) AS BPCS," & _
                    "ctrans.CAT AS CALTLOG," & _
                    "ctrans.*," & _
                    "billmaster.LRNumber AS LR_NO," & _
                    "CAST((CASE WHEN YEAR(billmaster.LRDate)=1979 THEN SPACE(1) ELSE " & _
                    "DATE_FORMAT(billmaster.LRDate,'%d/%m/%Y') END) AS CHAR) AS LR_DT, " & _
                    "billmaster.NoOfCases AS CASES," & _
                    "billmaster.CaseNo AS CASE_NO," & _
                        "IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT, " & _
                        "IFNULL(BROKER.AcName,SPACE(1)) AS BROKER," & _
                        "IFNULL(hastemaster.HasteDesc,SPACE(1)) AS HASTE, " & _
                        "IFNULL(PBILLAC.ACNAME,SPACE(1)) AS SUPPLIER, " & _
                        "IFNULL(PBILL.Bill,SPACE(1)) AS SUPPLIER_BNO, " & _
                        "IFNULL(DATE_FORMAT(PBILL.BillDate,'%d/%m/%Y'),SPACE(1)) AS SUPPLIER_BDT, " & _
                    "UPPER(CAST(MONTHNAME(billmaster.BillDate) AS CHAR)) AS MONTHS," & _
                        "CAST(DATE_FORMAT(billmaster.BillDate,'%Y%m') AS CHAR) AS MONTH_HEADER " & _
                    "FROM " & _
                    "billmaster " & _
                    "INNER JOIN ctrans ON (billmaster.TrnasID = ctrans.BILLTRANSID) " & _
                        "Left JOIN billmaster PBILL ON (PBILL.TrnasID=ctrans.in_bill_id) " & _
                        "Left JOIN accountmaster PBILLAC ON (PBILL.AcTrnasID=PBILLAC.TrnasID) " & _
                        "Left JOIN accountmaster ON (billmaster.AcTrnasID=accountmaster.TrnasID) " & _
                        "Left JOIN accountmaster BROKER ON (billmaster.BrokerCode=BROKER.TrnasID) " & _
                        "Left JOIN transportermaster ON (billmaster.TranportrCode=transportermaster.TrnasID) " & _
                        "Left JOIN hastemaster ON (billmaster.HasteCode=hastemaster.TrnasID) "
            ' The period text and the title are passed as parameters, so they appear as the same
            ' value on every row.
            SQLParams.Add(New MySqlParameter("@REPO_PERIOD", PeriodStat))
            SQLParams.Add(New MySqlParameter("@REPO_TITLE", TXT_REP_TITLE.Text))

            ' The column-only query ignores every user filter and keeps the default order.
            If ColPopulate Then
                SQLWhereCondt = " WHERE (1=-1) "
            Else
                ' Each checked list adds an IN clause only when its text is not empty. Its
                ' EditValue is inserted as it stands, so it must already be a comma-separated
                ' value list.
                If cmbBook.Text.Trim.Length > 0 Then
                    SQLWhereCondt = SQLWhereCondt & " AND (billmaster.MenuType IN (" & cmbBook.EditValue & ")) "
                End If

                If cmbAccounts.Text.Trim.Length > 0 Then
                    SQLWhereCondt = SQLWhereCondt & " AND (billmaster.`AcTrnasID` IN (" & cmbAccounts.EditValue & ")) "
                End If

                If cmbCompany.Text.Trim.Length > 0 Then
                    SQLWhereCondt = SQLWhereCondt & " AND (billmaster.CoID IN (" & cmbCompany.EditValue & ")) "
                End If

                If CHK_CMB_PRODCT.Text.Trim.Length > 0 Then
                    SQLWhereCondt = SQLWhereCondt & " AND (ctrans.ITEMCODE IN (" & CHK_CMB_PRODCT.EditValue & ")) "
                End If

                ' Field conditions go into HAVING, not WHERE, because MySQL lets HAVING name
                ' SELECT aliases such as BQTY or PARTY_ACCOUNT and does not let WHERE. ListedText
                ' throws unless the field text is one of the combo's items.
                If CMB_COND_FLDS1.Text.ToUpper.Trim() <> "NONE" Then
                    Dim CondFld1 As String = ListedText(CMB_COND_FLDS1)
                    ' CONTAINS, START WITH and END WITH add % around the text, after it, or before
                    ' it. COMPARE uses LIKE with the text as typed. DATE COMPARE parses the text
                    ' into a yyyy/MM/dd literal. Any other type is used as an operator taken from
                    ' the combo's own items, with the text converted by Val: '>' and 'abc' give
                    ' AMOUNT>0, and '>=' and '12kg' give BQTY>=12.
                    Select Case CMB_COND_TYPE1.Text.ToUpper()
                        Case "CONTAINS"
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & " like @COND_TEXT1) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT1", "%" & TXT_COND_TEXT1.Text & "%"))
                        Case "COMPARE"
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & " like @COND_TEXT1) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT1", TXT_COND_TEXT1.Text))
                        Case "DATE COMPARE"
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & "='" & Date.Parse(TXT_COND_TEXT1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & " like @COND_TEXT1) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT1", TXT_COND_TEXT1.Text & "%"))
                        Case "END WITH"
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & " like @COND_TEXT1) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT1", "%" & TXT_COND_TEXT1.Text))
                        Case Else
                            SQLHavingCondt = SQLHavingCondt & " AND (" & CondFld1 & ListedText(CMB_COND_TYPE1) & CStr(Val(TXT_COND_TEXT1.Text)) & ") "
                    End Select
                End If

                ' The second condition follows the same rules, but it is joined by the operator
                ' picked from CMB_COND_OPERATR instead of a fixed AND. It uses its own @COND_TEXT2
                ' parameter, so both conditions can be active together.
                If CMB_COND_FLDS2.Text.ToUpper.Trim() <> "NONE" Then
                    Dim CondFld2 As String = ListedText(CMB_COND_FLDS2)
                    Dim CondOpr As String = ListedText(CMB_COND_OPERATR)
                    Select Case CMB_COND_TYPE2.Text.ToUpper
                        Case "CONTAINS"
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & " like @COND_TEXT2) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT2", "%" & TXT_COND_TEXT2.Text & "%"))
                        Case "COMPARE"
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & " like @COND_TEXT2) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT2", TXT_COND_TEXT2.Text))
                        Case "DATE COMPARE"
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & "='" & Date.Parse(TXT_COND_TEXT2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & " like @COND_TEXT2) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT2", TXT_COND_TEXT2.Text & "%"))
                        Case "END WITH"
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & " like @COND_TEXT2) "
                            SQLParams.Add(New MySqlParameter("@COND_TEXT2", "%" & TXT_COND_TEXT2.Text))
                        Case Else
                            SQLHavingCondt = SQLHavingCondt & " " & CondOpr & " (" & CondFld2 & ListedText(CMB_COND_TYPE2) & CStr(Val(TXT_COND_TEXT2.Text)) & ") "
                    End Select
                End If

                ' A chosen sort column replaces the default bill-date order completely. Sort type
                ' index 0 sorts ascending, and any other index adds DESC.
                If cmbSortCols.Text.ToUpper.Trim() <> "NONE" Then
                    Dim SortCol As String = ListedText(cmbSortCols)
                    If cmbSortType.SelectedIndex = 0 Then
                        SQLOrderBy = " order by " & SortCol & ";"
                    Else
                        SQLOrderBy = " order by " & SortCol & " DESC;"
                    End If
                End If
            End If

            ' The parts are put together in the order SELECT, WHERE, HAVING, ORDER BY. There is no
            ' GROUP BY, so HAVING filters individual rows.
            SQLQurey = SQLQurey & SQLWhereCondt & SQLHavingCondt & SQLOrderBy

            Using dbDataAdapter As New MySqlDataAdapter(SQLQurey, _CONN)
                dbDataAdapter.SelectCommand.Parameters.AddRange(SQLParams.ToArray())
                ' The command timeout reuses the connection's own timeout value.
                dbDataAdapter.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dbDataAdapter.Fill(RetDataTable)
            End Using
        Catch ex As Exception
            RetDataTable = Nothing
            XtraMessageBox.Show("[GetBillData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return RetDataTable
    End Function


    ''' <summary>
    ''' SetWinRepCtrlData gets the layout control, _REP_TAG, the chosen layout name and the user. It
    ''' runs even when PrintCall found no data or failed.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        PrintCall()
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub


    ''' <summary>
    ''' Each shortcut fires only with no Alt, Control or Shift: F5 previews, F9 closes, and Escape
    ''' toggles the filter group.
    ''' </summary>
    Private Sub xtraVATFrm201_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If
        If Not e.Alt And Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            _COMN_FUNC.ShowHideLayoutGrpHeader(loutGrpFilers, Not loutGrpFilers.Expanded)
        End If
    End Sub

    ''' <summary>
    ''' Returns the combo text only if it equals one of the combo's items, compared ordinally and
    ''' case-sensitively. Otherwise it throws ArgumentException, which GetBillData's Catch reports.
    ''' This is how field, operator and sort text are checked before they go into the SQL.
    ''' </summary>
    Private Function ListedText(ByVal Cmb As DevExpress.XtraEditors.ComboBoxEdit) As String
        Dim Txt As String = Cmb.Text
        For Each Itm As Object In Cmb.Properties.Items
            If String.Equals(Convert.ToString(Itm), Txt, StringComparison.Ordinal) Then Return Txt
        Next
        Throw New ArgumentException("Unknown selection: " & Txt)
    End Function

    ''' <summary>
    ''' Returns the upper-cased .NET type name of a _reportTble column, so a DateTime column gives
    ''' DATETIME. NONE gives an empty string. An unknown name makes Columns.Item return Nothing, the
    ''' Catch shows a message, and an empty string is returned.
    ''' </summary>
    Private Function GetColDataType(ByVal ColName As String) As String
        Dim ReturnData As String = ""
        Try
            If ColName.Trim.ToUpper <> "NONE" Then
                ReturnData = _reportTble.Columns.Item(ColName).DataType.Name.ToUpper
            End If
        Catch ex As Exception
            ReturnData = ""
            XtraMessageBox.Show("[GetColDataType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return ReturnData
    End Function

    Private Sub CMB_COND_FLDS1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        ' Passes the chosen field, its type combo, the shared CMB_COND_OPERATR, its text box and
        ' _reportTble to SetFilterOperators.
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub CMB_COND_FLDS2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        ' Same as the first condition, but for the second set of controls. Both handlers pass the
        ' same operator combo.
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        ' The report exists only after the first preview, so before that this does nothing. After
        ' the designer closes, the pages are rebuilt, the layout list is reloaded, and
        ' SetWinRepCtrlData gets the current layout name.
        If _xtraFindItemrepo Is Nothing Then Exit Sub
        _xtraFindItemrepo.ShowDesignerDialog()
        _xtraFindItemrepo.CreateDocument(True)
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub


    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Printing runs the preview bar's print item on the document already built, so a preview
        ' must come first.
        PrintPreviewBarItem8.PerformClick()
    End Sub
End Class
