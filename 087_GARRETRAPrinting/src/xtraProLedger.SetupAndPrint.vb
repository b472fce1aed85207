' Runs a product ledger report form against a MySQL database that stays open from construction
' until CloseMe. xShow stores the company, user, menu tag and layout folder, then SetCtrls fills
' the filter controls and builds the ledger table once, and saved control values are restored
' before the form is shown. On print, PopulateData adds a company header, the opening balance and
' average rate of each item group, and weaver details to every ledger row. GetTakaEntries adds a
' second table of taka rows for the bills in that ledger. Both tables feed an XtraReport, either
' from a saved .repx layout or from generated bands.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Drawing

Partial Public Class xtraProLedger
    Inherits DevExpress.XtraEditors.XtraForm

    Private _COMPANYID As Integer = 0
    ''' <summary>
    ''' Folder that holds the .repx layouts and receives the PRODLDGER.xml dump on each print.
    ''' </summary>
    Private _REPX_PATH As String = ""
    ''' <summary>
    ''' Menu tag passed in by xShow; it keys the saved control values loaded through
    ''' GetWinRepCtrlData.
    ''' </summary>
    Private _REP_TAG As Integer = 0
    Private _USERID As Integer = 0
    ''' <summary>
    ''' True only while xShow fills the controls and restores saved values, and reset to False
    ''' before the form is shown.
    ''' </summary>
    Private _LOADSAVEDCTRLDATA As Boolean = False
    ''' <summary>
    ''' Ledger rows from the most recent PopulateData call. SetCtrls reads its column names and
    ''' PrintCall reads its BILLID values.
    ''' </summary>
    Private _reportTble As New DataTable

    ''' <summary>
    ''' Opens the connection at once and keeps it open for the form's lifetime; every query method
    ''' below reuses it, and CloseMe closes it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _COMN_CTRLS = New GARRETRA.Common.ControlBindings
        _COMN_FUNC = New GARRETRA.Common.comfunc
        _validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Call after construction: the stored fields must be set before SetCtrls, because SetCtrls
    ''' reads the company, user and layout path.
    ''' </summary>
    Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, _
                       ByVal pFormatFile As String, ByVal userid As Integer)
        Me.MdiParent = parant
        _REPX_PATH = pRepFilePath
        _COMPANYID = pCompanyID
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        ' A non-blank format name becomes both the window caption suffix and the report title;
        ' otherwise fixed default titles are used.
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Product Ledger - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Product Ledger"
            TXT_REP_TITLE.Text = "PRODUCT LEDGER"
        End If

        _LOADSAVEDCTRLDATA = True
        SetCtrls()
        ' Saved control values are applied after SetCtrls, so they overwrite the defaults it just
        ' set. The result is not acted on.
        If _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID) = True Then
        End If
        _LOADSAVEDCTRLDATA = False
        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills every filter control, then runs one ledger query so the two condition-field combos can
    ''' list its columns. Returns False and shows a message if any step throws.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try


            CMB_FILTERS.SelectedIndex = 0
            TXT_FRM_DT.EditValue = _validator.GetCompanyPediodStart(_COMPANYID, _CONN)
            TXT_TO_DT.EditValue = _validator.GetCompanyPediodEnd(_COMPANYID, _CONN)

            ' The company checked list is filled before PopulateData runs below, because
            ' PopulateData and GetAverageRate read its EditValue and Text.
            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID, , False)
            _COMN_CTRLS.SetAccountCheckedCmbList(CKD_CMB_PARTY, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL)
            _COMN_CTRLS.SetMenuCheckedCmbList(CKD_CMB_MENU, _CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _USERID)

            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False)


            _COMN_CTRLS.SetStockTypeCmbList(CHK_STK_TYPE, _CONN)
            _COMN_CTRLS.SetItemCheckedCmbList(CHK_CMB_PROD, _CONN)
            _COMN_CTRLS.SetItemDescriptionCheckedCmbList(CHK_DESC2, _CONN)
            _COMN_CTRLS.SetItemGroupCmbList(CMB_PROGRP, _CONN)

            ' PopulateData(True) both returns the combined table and refreshes _reportTble, whose
            ' columns are listed below.
            _reportTble = PopulateData(True)
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()
            ' "NONE" is always item 0, so selecting index 0 later means no condition field.
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            For Each col As DataColumn In _reportTble.Columns
                ' Columns whose names contain "_HEADER" are grouping keys, not user fields, so
                ' they are left out of the condition lists.
                If col.ColumnName.Contains("_HEADER") = False Then
                    CMB_COND_FLDS1.Properties.Items.Add(col.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(col.ColumnName)
                Else
                    Continue For
                End If
            Next
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0
            SetAccountingYear()
            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Lists the running databases as year ranges and selects the one matching the open connection.
    ''' </summary>
    Private Sub SetAccountingYear()
        Dim _res As ArrayList = New ArrayList
        Dim s As String = ""
        Dim sCurr As String = _CONN.Database.Replace("garretra", "")
        Try
            ' Strips the "garretra" prefix and inserts a dash after four characters; for example
            ' "garretra12345678" becomes "1234-5678". Mid with length 9 keeps any longer suffix as
            ' well.
            sCurr = Mid(sCurr, 1, 4) & "-" & Mid(sCurr, 5, 9)
            _res = _COMN_FUNC.GetRunningDatabases(_CONN)
            With CMB_YEAR.Properties
                .BeginUpdate()
                .Items.Clear()
                For ic As Integer = 0 To _res.Count - 1
                    s = _res(ic).ToString
                    s = s.Replace("garretra", "")
                    s = Mid(s, 1, 4) & "-" & Mid(s, 5, 9)
                    .Items.Add(s)
                Next
                .EndUpdate()
                For ic As Integer = 0 To .Items.Count - 1
                    ' Items are upper-cased for the comparison but sCurr is not. If nothing
                    ' matches, the selection is left unchanged.
                    If .Items(ic).ToString.ToUpper = sCurr Then
                        CMB_YEAR.SelectedIndex = ic
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetAccountingYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _res = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Releases the table and helper objects and disposes the form; the Finally block closes the
    ''' connection even if disposal throws. Exceptions from disposal are swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _reportTble.Dispose()
            _validator = Nothing
            _Services = Nothing
            _COMN_CTRLS = Nothing
            _COMN_FUNC = Nothing
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
    Private Sub mskFromDt_Enter(sender As Object, e As EventArgs)
        ' Moves the caret to the start of the field on entry.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub mskFromDt_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' ASCII 13 is Enter, which is turned into Tab so Enter moves focus to the next control.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnClose_KeyDown(sender As Object, e As KeyEventArgs) Handles btnClose.KeyDown
        ' Only unmodified keys count: F9 closes the form and F5 runs the preview button.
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
#Region " Printing Codes "
    ''' <summary>
    ''' Builds a two-table DataSet for the report: table 0 is the ledger and table 1 holds taka
    ''' entries. It then renders the report into pntCtrl.
    ''' </summary>
    Private Sub PrintCall()
        Dim dsReport As New DataSet
        Dim dtTable As New DataTable
        Dim _newBILL As String = "-1"
        Dim _bilTble As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            ' The viewer is detached before the old report is disposed, so pntCtrl never points at
            ' a disposed printing system.
            If _xtraStockingrepo IsNot Nothing Then
                pntCtrl.PrintingSystem = Nothing
                _xtraStockingrepo.Dispose()
            End If
            _xtraStockingrepo = New xtraProLedgerrepo
            dsReport.Tables.Clear()
            ' PopulateData(False) also replaces _reportTble, so the BILLID list below comes from
            ' this same fresh query.
            dsReport.Tables.Add(PopulateData(False))
            If CHK_TAKAWISE.Checked = True Then
                ' Distinct BILLIDs. With bills 10 and 12 the string grows from "-1," to
                ' "-1,10,12,", and the trailing comma is then cut to give "-1,10,12". The "-1"
                ' seed keeps the IN list from being empty.
                _bilTble = _reportTble.DefaultView.ToTable(True, "BILLID")
                _newBILL = _newBILL & ","
                For Each r_row As DataRow In _bilTble.Rows
                    _newBILL = _newBILL & r_row("BILLID").ToString & ","
                Next
                If _newBILL.Trim.Length > 0 Then
                    _newBILL = Mid(_newBILL, 1, _newBILL.Length - 1)
                    dtTable = GetTakaEntries(_newBILL).Copy
                    dsReport.Tables.Add(dtTable)
                End If
            Else
                ' When the taka option is off, only the "-1" seed is passed, but a second table is
                ' still added so the report's data source keeps both tables.
                dtTable = GetTakaEntries(_newBILL).Copy
                dsReport.Tables.Add(dtTable)
            End If
            ' Schema and data are written out before the row check, so the file is replaced even
            ' when there is nothing to print.
            dsReport.WriteXml(_REPX_PATH & "\PRODLDGER.xml", XmlWriteMode.WriteSchema)
            If dsReport.Tables(0).Rows.Count > 0 Then
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraStockingrepo.LoadLayout(_REPX_PATH & "\" & CMB_LAY_OUT.Text & ".repx")
                End If
                ' With no layout chosen, bands are generated from table 0 with the listed columns,
                ' grouped on ITEM.
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraStockingrepo, dsReport.Tables(0), {}, {"BDT", "VHNO", "BNO", "PARTY_NAME", "INW_PCS", "OUT_PCS", "INW_QTY", "OUT_QTY"}, Nothing, "ITEM")
                _xtraStockingrepo.DataSource = dsReport
                pntCtrl.PrintingSystem = _xtraStockingrepo.PrintingSystem
                ' The layout group header is hidden only after a document has been created.
                _xtraStockingrepo.CreateDocument(True)
                Call _COMN_FUNC.ShowHideLayoutGrpHeader(layoutGrp, False)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _bilTble.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the PRODLDGER table: company header columns first, then the ledger columns, then the
    ''' computed balance, rate, stock and weaver columns. Each ledger row becomes one row carrying
    ''' all of them. On error a message is shown and the rows built so far are returned.
    ''' </summary>
    Private Function PopulateData(ByVal colPupulate As Boolean) As DataTable
        Dim _rTble As New DataTable("PRODLDGER")
        Dim headTble As New DataTable
        Dim r_Row As DataRow
        Dim _olditmid As Integer = 0
        Dim _olditmhd As String = ""

        Dim balQty As Double = 0
        Dim balPcs As Double = 0

        Dim _freshTble As New DataTable
        Dim _bilTble As DataTable
        Dim _avgRate As Double = 0
        Dim _stkval As Double = 0
        Dim _isItmHdChgd As Integer = 0
        Try
            _reportTble.Reset()
            _reportTble.Clear()
            ' Header for the checked companies. If that returns no rows, the current company's
            ' header is used instead.
            headTble = _Services.GetCompanyXReportHeader(CKD_CMB_COMP.EditValue, _CONN, _COMPANYID)

            ' Replaces the shared _reportTble, which SetCtrls and PrintCall both rely on.
            _reportTble = GetLedgerData(colPupulate)

            If headTble.Rows.Count = 0 Then
                headTble = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If
            For Each hCol As DataColumn In headTble.Columns
                _rTble.Columns.Add(hCol.ColumnName, hCol.DataType)
            Next
            For Each dt_col As DataColumn In _reportTble.Columns
                _rTble.Columns.Add(dt_col.ColumnName, dt_col.DataType)
            Next

            _rTble.Columns.Add("BAL_PCS", GetType(Integer)).DefaultValue = 0
            _rTble.Columns.Add("BAL_MTRS", GetType(Double)).DefaultValue = 0
            _rTble.Columns.Add("WEAVER", GetType(String)).DefaultValue = ""
            _rTble.Columns.Add("WEVR_ADD_JOIND", GetType(String)).DefaultValue = ""
            _rTble.Columns.Add("WEVR_PHONE", GetType(String)).DefaultValue = ""
            _rTble.Columns.Add("WEVR_HEADER", GetType(String)).DefaultValue = ""
            _rTble.Columns.Add("ITEM_AVG_RATE", GetType(Double)).DefaultValue = 0
            _rTble.Columns.Add("ITEM_STK_VALUE", GetType(Double)).DefaultValue = 0
            For Each dt_row As DataRow In _reportTble.Rows
                r_Row = _rTble.NewRow
                For Each hCol As DataColumn In headTble.Columns
                    ' Every row repeats the first header row's values, so the report can print the
                    ' header from any row.
                    r_Row(hCol.ColumnName) = headTble.Rows(0)(hCol.ColumnName)
                Next
                For Each ditCol As DataColumn In _reportTble.Columns
                    r_Row(ditCol.ColumnName) = dt_row(ditCol.ColumnName)
                Next
                ' Rows are assumed to arrive grouped by ITEM_HEADER (trimmed and upper-cased).
                ' Only the first row of each group queries the item's balance and rate.
                If _olditmhd.Trim.ToUpper = dt_row("ITEM_HEADER").ToString.ToUpper.Trim Then
                    _isItmHdChgd = 1
                Else
                    _olditmhd = dt_row("ITEM_HEADER").ToString.ToUpper.Trim
                    _isItmHdChgd = 0

                    _avgRate = GetAverageRate(balPcs, balQty, dt_row("ITCODE"), _stkval)
                End If

                ' The first row of a group carries the balance, average rate and stock value;
                ' later rows in the group get 0, so summing these columns counts each item once.
                If _isItmHdChgd = 0 Then
                    r_Row("ITEM_AVG_RATE") = _avgRate
                    r_Row("BAL_MTRS") = balQty
                    r_Row("BAL_PCS") = balPcs
                    r_Row("ITEM_STK_VALUE") = _stkval
                Else
                    r_Row("ITEM_AVG_RATE") = 0
                    r_Row("BAL_MTRS") = 0
                    r_Row("BAL_PCS") = 0
                    r_Row("ITEM_STK_VALUE") = 0
                End If

                ' GetWeaver groups by bill, so at most one row is copied. Its column names match
                ' the four WEAVER columns added above.
                _bilTble = GetWeaver(Val(dt_row("BILLID")))
                If _bilTble.Rows.Count > 0 Then
                    For Each bil_row As DataRow In _bilTble.Rows
                        For Each bCol As DataColumn In _bilTble.Columns
                            r_Row(bCol.ColumnName) = bil_row(bCol.ColumnName)
                        Next
                    Next
                Else
                    r_Row("WEAVER") = ""
                    r_Row("WEVR_ADD_JOIND") = ""
                    r_Row("WEVR_PHONE") = ""
                    r_Row("WEVR_HEADER") = ""
                End If
                _rTble.Rows.Add(r_Row)
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            r_Row = Nothing
            headTble.Dispose()
            _freshTble.Dispose()
            _bilTble = Nothing
        End Try
        Return _rTble
    End Function
    ''' <summary>
    ''' Returns the item's average rate for the checked companies and fills the balance pieces,
    ''' balance quantity and stock value through the ByRef arguments. If no company is checked or no
    ''' row comes back, it returns 0 and leaves the ByRef values untouched.
    ''' </summary>
    Private Function GetAverageRate(ByRef balPcs As Integer, ByRef balQty As Double, ByVal ItemCode As Integer, ByRef dStckValue As Double) As Double
        GetAverageRate = 0
        Dim dSqlQry As String = ""
        Dim dTble As New DataTable
        Dim compIds As String = ""
        Try
            If CKD_CMB_COMP.Text.Trim.Length > 0 Then
                ' Keeps only digits, commas, whitespace and hyphens from the checked company ids
                ' before they are put into the IN lists.
                compIds = System.Text.RegularExpressions.Regex.Replace("" & CKD_CMB_COMP.EditValue, "[^0-9,\s-]", "")
                ' The average is a plain mean of rate over inward rows with a positive rate, not
                ' weighted by quantity. Stock value multiplies that rate by the piece balance when
                ' PER is 'P' or 'PCS', and by the quantity balance otherwise. For example, rates
                ' 10 and 20 average 15, and 4 pieces under 'P' give 60.
                dSqlQry = "select (ifnull(sum(btrans.ppcs),0)-ifnull(sum(btrans.spcs),0)) as BALPCS," & _
                "(ifnull(sum(btrans.pqty),0)-ifnull(sum(btrans.sqty),0)) as BALQTY," & _
                "ifnull(TCNT.CNT,0) as CNT," & _
                "ifnull(TCNT.AVG_RATE,0) as AVG_RATE," & _
                "(CASE itemmaster.PER " & _
                "WHEN 'P' THEN (ifnull(sum(btrans.ppcs),0)-ifnull(sum(btrans.spcs),0))*ifnull(TCNT.AVG_RATE,0) " & _
                "WHEN 'PCS' THEN (ifnull(sum(btrans.ppcs),0)-ifnull(sum(btrans.spcs),0))*ifnull(TCNT.AVG_RATE,0) " & _
                "ELSE (ifnull(sum(btrans.pqty),0)-ifnull(sum(btrans.sqty),0))*ifnull(TCNT.AVG_RATE,0) " & _
                "END) AS STK_VALUE, " & _
                "ifnull(itemmaster.PER,'P') as PER " & _
                "from btrans " & _
                "left join itemmaster on (itemmaster.`TRNASID`=btrans.`ITEMCODE`) " & _
                "left join (select " & _
                "          count(btrans.itemcode) as cnt," & _
                "          btrans.itemcode as itmid," & _
                "         (sum(btrans.rate)/count(btrans.itemcode)) as avg_rate " & _
                "          from btrans " & _
                "          where ((btrans.ppcs + btrans.pqty) > 0) and (btrans.rate>0) and (btrans.`companyid` in (" & compIds & ")) and " & _
                "         (btrans.`itemcode`=" & ItemCode & ") " & _
                "         group by btrans.`itemcode`) tcnt on (itemmaster.`trnasid`=tcnt.itmid) " & _
                "where (btrans.`companyid` in (" & compIds & ")) and (btrans.`itemcode`=" & ItemCode & ") " & _
                "group by itemmaster.`trnasid`;"

                dTble = _Services.ExecuteQuery(dSqlQry, _CONN).Tables(0)
                If dTble.Rows.Count > 0 Then
                    balPcs = Val(dTble.Rows(0)("BALPCS"))
                    balQty = Val(dTble.Rows(0)("BALQTY"))
                    ' DataTable column lookup ignores case, so "avg_rate" reads the AVG_RATE
                    ' alias.
                    GetAverageRate = Val(dTble.Rows(0)("avg_rate"))
                    dStckValue = Val(dTble.Rows(0)("STK_VALUE"))
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAverageRate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dTble.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Looks up the weaver for a taka bill by following each taka's ubillid to the bill it came
    ''' from and then to that bill's account. Returns an empty table if the query fails.
    ''' </summary>
    Private Function GetWeaver(ByVal billid As Integer) As DataTable
        Dim c As String = ""
        Dim dt As New DataTable
        Try
            ' WEVR_HEADER pads the account id to 10 digits, so id 42 gives "NAME_0000000042" and
            ' names sort the same way the ids do. A missing account shows as 'WEAVER NOT FOUND'.
            c = "SELECT ifnull(ACCOUNTMASTER.AcName,'WEAVER NOT FOUND') AS WEAVER," & _
"IFNULL(TRIM(CONCAT(ACCOUNTMASTER.AcFlatNo,SPACE(1),ACCOUNTMASTER.AcStreetRd,SPACE(1),ACCOUNTMASTER.AcOthers,SPACE(1),ACCOUNTMASTER.CityName,SPACE(1))),SPACE(1)) WEVR_ADD_JOIND," & _
"IFNULL(TRIM(CONCAT(ACCOUNTMASTER.`AcPhone`,SPACE(1),ACCOUNTMASTER.`mobile`)),SPACE(1)) AS WEVR_PHONE," & _
"IFNULL(CAST(CONCAT(ACCOUNTMASTER.AcName, '_', LPAD(ACCOUNTMASTER.TrnasID, 10, '0')) AS CHAR),SPACE(1)) AS WEVR_HEADER " & _
"FROM takas " & _
"LEFT OUTER JOIN takas GPUR ON (takas.ubillid = GPUR.billid) " & _
"LEFT OUTER JOIN BILLMASTER WEBIL ON (WEBIL.`TrnasID` = GPUR.billid) " & _
"LEFT OUTER JOIN ACCOUNTMASTER ON (WEBIL.AcTrnasID = ACCOUNTMASTER.TrnasID) " & _
"where (takas.billid=" & billid & ") GROUP BY takas.billid;"

            dt = _Services.ExecuteQuery(c, _CONN).Tables(0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWeaver]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns one row per taka of the given bills, with its outward bill, mill, outward pieces and
    ''' metres, and the remaining balance. billids must be a non-empty comma list.
    ''' </summary>
    Private Function GetTakaEntries(ByVal billids As String) As DataTable
        Dim resQry As String = ""
        Dim take_table As New DataTable("SUBITEMS")
        Try
            ' With filter index 2, grey cost is computed on the unissued metres only, and the
            ' HAVING clause drops takas with no balance left. For example, 100 metres with 40
            ' issued at rate 5 gives 300; with any other filter it gives 500.
            resQry = "SELECT TAKAS.billid as BILLID," & _
                "TAKAS.`pcs` AS BIL_PCS," & _
                "TAKAS.`qty` AS BIL_MTRS," & _
                "CAST(IFNULL(OUTBIL.`VoucherNo`,SPACE(1)) AS CHAR) AS OUT_VHNO," & _
                "IFNULL(OUTBIL.`Bill`,SPACE(1)) AS OUT_CHALN," & _
                "CAST(IFNULL(DATE_FORMAT(OUTBIL.`BillDate`,'%d/%m/%Y'),SPACE(1)) AS CHAR) AS OUT_DATE," & _
                "IFNULL(OUTWD.`PCS`,0) AS OUT_PCS," & _
                " IFNULL(OUTWD.`QTY`,0) AS OUT_MTRS," & _
                "(TAKAS.`pcs`-IFNULL(OUTWD.`PCS`,0)) as BAL_PCS," & _
                "(TAKAS.`qty`-IFNULL(OUTWD.`QTY`,0)) as BAL_MTRS," & _
                "accountmaster.`AcName` AS OUT_MILL," & _
                "TAKAS.RATE, " & _
                "" & IIf(CMB_FILTERS.SelectedIndex = 2, "round(((TAKAS.`qty`-IFNULL(OUTWD.`QTY`,0))*TAKAS.rate),2) as GREY_COST " _
                        , "round(TAKAS.`qty`*TAKAS.rate,2) as GREY_COST") & " " & _
                "FROM BILLMASTER " & _
                "LEFT JOIN TAKAS ON (TAKAS.`billid`=BILLMASTER.`TrnasID`) " & _
                "LEFT JOIN TAKAS OUTWD ON (TAKAS.`takarow`=OUTWD.`contakarow`) " & _
                "LEFT JOIN BILLMASTER OUTBIL ON (OUTBIL.`TrnasID`=OUTWD.`billid`) " & _
                "LEFT JOIN `accountmaster` ON (OUTBIL.`AcTrnasID`=accountmaster.`TrnasID`) " & _
                "WHERE (BILLMASTER.`TrnasID` in(" & billids & ")) " & _
                "" & IIf(CMB_FILTERS.SelectedIndex = 2, " HAVING ((BAL_PCS+BAL_MTRS)>0) ", "") & "" & _
                "ORDER BY TAKAS.billid,TAKAS.trnasid;"

            ' The table returned comes from the query result, replacing the empty SUBITEMS table
            ' created above.
            take_table = _Services.ExecuteQuery(resQry, _CONN).Tables(0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTakaEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return take_table
    End Function

#End Region
End Class
