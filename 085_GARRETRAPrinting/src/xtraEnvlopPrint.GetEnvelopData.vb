' Builds and previews address envelopes for parties (accounts) read from a MySQL database, using
' DevExpress report and editor controls on this form. SetCtrls fills the filter controls and
' defaults when the form opens. Preview then runs PrintCall, which asks PopulateData for a merged
' table. PopulateData calls GetEnvelopData to build and run one of three SQL queries, chosen by
' CMB_TYPE and RB_GRP, and copies the company report-header values onto every party row. The
' shared report (_xtraEnveloprepo), the result table (_reportTble) and the open connection (_CONN)
' live on the form and are released in CloseMe.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Partial Public Class xtraEnvlopPrint
    Inherits DevExpress.XtraEditors.XtraForm
    'DECLARING SERVICES
    'DECLARING REPORTS CLASS

    'SETTING CONTROLS
    Private Function SetCtrls() As Boolean
        ' Returns True only when every default and lookup loads; any exception shows a message
        ' tagged [SetCtrls] and returns False.
        Dim result As Boolean = False
        Try
            RB_GRP.SelectedIndex = 0
            ' The report tag 1 and the Reports\Envelops folder are passed to LoadLayouts and
            ' SetWinRepCtrlData, so the layout list and saved control data are tied to this tag
            ' and folder.
            _REP_TAG = 1
            _REPX_PATH = My.Application.Info.DirectoryPath & "\Reports\Envelops"
            _REPX_FILE = ""
            CMB_TYPE.SelectedIndex = 0
            mskfrmDt.Text = Now.Date.ToString("dd/MM/yyyy")
            mskToDt.Text = Now.Date.ToString("dd/MM/yyyy")
            ' Fills the party, city, menu, account-group, company and state pickers from the
            ' database before any default value is set on them.
            _COMN_CTRLS.SetAccountLookUp(CKD_CMB_PARTY, 0, _COMPANYID, _CONN)
            _COMN_CTRLS.SetCityCheckedComboList(CMB_CITY, _CONN)
            _COMN_CTRLS.SetMenuCheckedCmbList(CKD_CMB_MENU, _CONN, 1, 0, IIf(Mid(_COMNATURE, 1, 3).ToUpper = "AGE", True, False), False)
            _COMN_CTRLS.SetAccountGroupCheckedCmbList(CMB_AC_GRP, _CONN)
            _COMN_CTRLS.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPANYID, _CONN, _USERID, "", False, True, "")
            _COMN_CTRLS.SetStateCheckedComboList(CMB_STATE, _CONN, False)
            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, True, _REP_TAG, _CONN, False)
            ' Picks the default menu by whether the first three characters of _COMNATURE,
            ' upper-cased, are "AGE"; the same test is passed to SetMenuCheckedCmbList above.
            If Mid(_COMNATURE, 1, 3).ToUpper = "AGE" Then
                CKD_CMB_MENU.SetEditValue(10001)
            Else
                CKD_CMB_MENU.SetEditValue(201)
            End If
            ' The city, company, state and account-group pickers start disabled, and CMB_COMPANY
            ' starts with value -1.
            CMB_CITY.Enabled = False
            CMB_COMPANY.Enabled = False
            CMB_STATE.Enabled = False
            CMB_AC_GRP.Enabled = False
            CMB_COMPANY.SetEditValue(-1)
            ' Applies the enabled state of the date and menu controls for the type chosen at index
            ' 0.
            EnbleCtrl()
            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

    'CLOSE YOUR OBJECTS FROM MEMORY
    Private Sub CloseMe()
        Try
            ' Disposes the result table, drops the helper objects, disposes the form and
            ' suppresses its finalizer; an exception in these steps is caught without a message.
            _reportTble.Dispose()
            _Services = Nothing
            _COMN_CTRLS = Nothing
            _COMN_FUNC = Nothing
            MyBase.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Runs even when disposal throws, so an open connection is still closed and the
            ' current report is still disposed.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
            If Not IsNothing(_xtraEnveloprepo) Then _xtraEnveloprepo.Dispose()
        End Try
    End Sub

    'CLOSE CLICK
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnClose_KeyDown(sender As Object, e As KeyEventArgs) Handles btnClose.KeyDown
        ' F9 closes and F5 previews, only when no Ctrl, Shift or Alt key is held.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If
    End Sub

    'PRINTING
    Private Sub PrintCall(ByVal colPulate As Boolean)
        Dim dst_REPX As New DataSet                      'DECLARING DATASET
        Try
            ' The wait form opened here is closed in the Finally block, so it also closes when
            ' building the report fails.
            scrnMnger.ShowWaitForm()
            Cursor = Cursors.Default
            ' Detaches the viewer from the old report's printing system before disposing that
            ' report, so the viewer never holds a disposed document; a new report object is
            ' created on each call.
            If Not IsNothing(_xtraEnveloprepo) Then
                pntCtrl.PrintingSystem = Nothing
                _xtraEnveloprepo.Dispose()
            End If
            _xtraEnveloprepo = New xtraEnveloprepo
            dst_REPX.Tables.Clear()
            dst_REPX.Tables.Add(PopulateData(colPulate))
            ' Writes the dataset to Envelop.xml in the reports folder on each call, replacing the
            ' previous file.
            dst_REPX.WriteXml(_REPX_PATH & "\Envelop.xml", CType(-1, XmlWriteMode))

            ' Only a table with at least one row is bound and rendered; an empty result shows the
            ' "no data" message and leaves the viewer detached.
            If dst_REPX.Tables(0).Rows.Count > 0 Then                                            'CHECK RECODS EXISTS 
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    ' A layout named in CMB_LAY_OUT is loaded from <name>.repx in the reports
                    ' folder; with no name, AddBands builds bands from the table columns, using
                    ' the four listed column names.
                    _xtraEnveloprepo.LoadLayout(_REPX_PATH & "\" & CMB_LAY_OUT.Text & ".repx")
                End If
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraEnveloprepo, dst_REPX.Tables(0), {}, {"PARTY", "PARTY_ADD_JOINT", "MOBILE", "GSTIN"})
                _xtraEnveloprepo.DataSource = dst_REPX                                       'SETTING DATASET 2 TABLE
                pntCtrl.PrintingSystem = _xtraEnveloprepo.PrintingSystem
                ' Renders the document after the data source is set and the viewer is attached,
                ' then collapses the layout group header so the preview has more room.
                _xtraEnveloprepo.CreateDocument(True)
                _COMN_FUNC.ShowHideLayoutGrpHeader(layoutGrp, False)
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Restores the cursor and closes the wait form whether or not an exception occurred.
            Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

    'POPULATING DATA
    Private Function PopulateData(ByVal colPulate As Boolean) As DataTable
        ' Returns a table named PARTYENVLP whose columns are the company header columns followed
        ' by the envelope query columns. On an exception it shows a message and returns the table
        ' as far as it was built.
        Dim _COMP_MASTER As New DataTable("PARTYENVLP")
        Dim dtCompData As New DataTable
        Dim dr As DataRow
        Dim RwIndx As Integer = 0
        Dim OLDACID As String = ""
        Dim vg_1_5 As Double = 0
        Dim vgr2190 As Double = 0
        Dim tmp_Dt As New DataTable
        Try
            ' Clears the shared result table before GetEnvelopData replaces it with the new
            ' result.
            _reportTble.Reset()
            _reportTble.Clear()
            dtCompData = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            _reportTble = GetEnvelopData(colPulate)
            If dtCompData.Rows.Count = 0 Then
                dtCompData = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If
            ' Adds header columns first, then query columns; a name present in both makes
            ' Columns.Add throw, which ends in the catch below.
            For Each webreocol As DataColumn In dtCompData.Columns
                _COMP_MASTER.Columns.Add(webreocol.ColumnName, webreocol.DataType)
            Next
            For Each webreocol As DataColumn In _reportTble.Columns
                _COMP_MASTER.Columns.Add(webreocol.ColumnName, webreocol.DataType)
            Next
            ' Each query row becomes one output row holding header row 0's values plus that row's
            ' values. For example, 3 parties give 3 rows with the same company values and
            ' different party values. This step needs at least one header row whenever the query
            ' returns rows.
            For Each moderow As DataRow In _reportTble.Rows
                dr = _COMP_MASTER.NewRow
                For Each col As DataColumn In dtCompData.Columns
                    dr(col.ColumnName) = dtCompData.Rows(0)(col.ColumnName)
                Next
                For Each col As DataColumn In _reportTble.Columns
                    dr(col.ColumnName) = moderow(col.ColumnName)
                Next
                _COMP_MASTER.Rows.Add(dr)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dr = Nothing
            dtCompData.Dispose()
            tmp_Dt.Dispose()
        End Try
        ' The merged table is returned even after an exception, so PrintCall's row count decides
        ' whether anything is printed.
        Return _COMP_MASTER
    End Function

    ''' <summary>
    ''' Builds the SQL text from the form's filters, runs it on _CONN and returns the first result
    ''' table. On failure it shows a message and returns a new empty DataTable with no columns, so
    ''' callers always get a table.
    ''' </summary>
    Public Function GetEnvelopData(ByVal ColPopulate As Boolean) As DataTable
        Dim dtPrinttab As New DataTable()
        ' Both clauses start as always-true conditions, so every filter below can be appended as "
        ' AND (...)" whether or not an earlier one was added.
        Dim acHaving As String = " having (1=1) "
        Dim acHAVWhere As String = " where (1=1) "
        Dim Qry As String = ""
        Try
            ' With ColPopulate True the WHERE starts as (1=-1), which matches no row, so the query
            ' returns only its column structure; with False the filters decide which rows come
            ' back.
            If Not ColPopulate Then
            Else
                acHAVWhere = " WHERE (1=-1) "
            End If
            ' Index 0 lists parties straight from accountmaster; index 1 lists parties by bills or
            ' by account group, chosen by RB_GRP. Any other index leaves Qry empty, and nothing is
            ' run.
            Select Case CMB_TYPE.SelectedIndex
                Case 0
                    ' A party filter is added only when something is checked; IdList turns the
                    ' checked values into a list of numbers.
                    If CKD_CMB_PARTY.Text.Trim.Length > 0 Then
                        acHAVWhere = acHAVWhere & " AND (accountmaster.`TrnasID` IN(" & IdList(CKD_CMB_PARTY.EditValue) & ")) "
                    End If
                    ' ADD1 to ADD3 and CITY are the text typed into the form, escaped and sent as
                    ' literals, so every row carries the same values. PARTY_HEADER joins name and
                    ' id padded to 10 digits, e.g. AcName "ABC" with TrnasID 42 gives
                    ' "ABC_0000000042". CITY_WTH_PIN is the bare city when the PIN casts to 0,
                    ' otherwise "City-PIN", e.g. "Pune-411001".
                    Qry = "SELECT " &
                               "concat(accountmaster.AcName,'_',lpad(accountmaster.`TrnasID`,10,'0')) as PARTY_HEADER," &
                               "accountmaster.AcName AS PARTY," &
                               "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_ADD1.Text) & "' AS ADD1," &
                               "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_ADD2.Text) & "' AS ADD2," &
                               "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_ADD3.Text) & "' AS ADD3," &
                               "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_CITY.Text) & "' as CITY," &
                               "(case when cast(accountmaster.AcPIN as signed)=0 THEN accountmaster.CityName ELSE TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) END) AS CITY_WTH_PIN," &
                               "TRIM(CONCAT(accountmaster.AcFlatNo,' '," &
                               "accountmaster.AcStreetRd,' '," &
                               "accountmaster.AcOthers,' '," &
                               "accountmaster.CityName,' '," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                               "accountmaster.mobile AS MOBILE," &
                               "accountmaster.`AcPhone` AS PHONE," &
                               "accountmaster.`AcPerson` AS PERSON," &
                               "accountmaster.`AcPAN` AS PAN," &
                               "accountmaster.`AcTAN` AS TAN," &
                               "accountmaster.courier AS COURIER," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE, " &
                               "accountmaster.district as DISCTRICT," &
                                "accountmaster.AcExiseNO AS GSTIN," &
                               "accountmaster.AcEMAIL,accountmaster.AcPIN AS PIN " &
                               "FROM " &
                               "accountmaster " &
                               "LEFT JOIN statemaster ON (accountmaster.AcState=statemaster.TrnasID) " &
                               " " & acHAVWhere & " " & acHaving & " order by accountmaster.AcName;"
                ' Under index 1, RB_GRP index 0 selects parties that have bills, and index 1
                ' selects parties by city, group, state and company.
                Case 1
                    Select Case RB_GRP.SelectedIndex
                        Case 0
                            ' Menu and party filters are added only when their pickers have
                            ' checked items.
                            If CKD_CMB_MENU.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (billmaster.`MenuType` IN(" & IdList(CKD_CMB_MENU.EditValue) & ")) "
                            End If
                            If CHK_CMB_PARTY_v2v.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (billmaster.`AcTrnasID` IN(" & IdList(CHK_CMB_PARTY_v2v.EditValue) & ")) "
                            End If
                            ' CHK_ENTRYDT chooses between the bill's entry date (CreatedOn) and
                            ' its bill date (BillDate). Both masked dates are parsed and written
                            ' as yyyy/MM/dd, and BETWEEN includes both ends.
                            If CHK_ENTRYDT.Checked = True Then
                                acHAVWhere = acHAVWhere & " And (billmaster.`CreatedOn` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(mskToDt.Text).ToString("yyyy/MM/dd") & "') "
                            Else
                                acHAVWhere = acHAVWhere & " AND (billmaster.`BillDate` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(mskToDt.Text).ToString("yyyy/MM/dd") & "') "
                            End If

                            ' The inner joins to billmaster and companymaster keep only parties
                            ' with at least one matching bill. GROUP BY accountmaster.TrnasID
                            ' folds a party's many bills into one row, so each party gets one
                            ' envelope. The company columns come from the bill's company, and the
                            ' GRP self-join supplies the party's group name, header and padded
                            ' barcode ids.
                            Qry = "SELECT companymaster.CoShtName as COMP_SHRT," &
                                "companymaster.`CoName` as COMPANY," &
                                "TRIM(CONCAT(companymaster.`CoShopNo`,' ',companymaster.CoStreetRd,' ',companymaster.CoOthers,' ',companymaster.CITYNAME,' ',UPPER(CAST(IFNULL(COSTATE.StName, SPACE(1)) AS CHAR)))) AS COMP_ADD_JOINT," &
                                "TRIM(CONCAT(companymaster.`CoPhone`,' ',companymaster.CoMobile)) AS COMP_PHONE," &
                               "TRIM(companymaster.CoEmail) AS COMP_EMAIL," &
                                "companymaster.`GROUPNAME` AS COMP_GRP_NAME," &
                                "cast(concat(accountmaster.AcName,'_',lpad(accountmaster.`TrnasID`,10,'0')) as char) as PARTY_HEADER," &
                               "accountmaster.AcName AS PARTY," &
                               "accountmaster.AcFlatNo AS ADD1," &
                               "accountmaster.AcStreetRd AS ADD2," &
                               "accountmaster.AcOthers AS ADD3," &
                               "accountmaster.CityName as CITY," &
                               "(case when cast(accountmaster.AcPIN as signed)=0 THEN accountmaster.CityName ELSE TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) END) AS CITY_WTH_PIN," &
                               "TRIM(CONCAT(accountmaster.AcFlatNo,' '," &
                               "accountmaster.AcStreetRd,' '," &
                               "accountmaster.AcOthers,' '," &
                               "accountmaster.CityName,' '," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                               "accountmaster.mobile AS MOBILE," &
                               "accountmaster.`AcPhone` AS PHONE," &
                               "accountmaster.`AcPerson` AS PERSON," &
                               "accountmaster.`AcPAN` AS PAN," &
                               "accountmaster.`AcTAN` AS TAN," &
                               "accountmaster.courier AS COURIER," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE," &
                                "cast(concat(GRP.AcName,'_',lpad(GRP.`TrnasID`,10,'0')) as char) as PARTY_GRP_HEADER," &
                                "GRP.AcName AS PARTY_GRP_NAME," &
                                "CAST(LPAD(GRP.`TrnasID`,10,'0') AS CHAR) as BARTAG_GRPID, " &
                                "CAST(LPAD(accountmaster.`TrnasID`,10,'0') AS CHAR) as BARTAG_PARTYID, " &
                                "GRP.district as GRP_DISCTRICT," &
                               "accountmaster.district as DISCTRICT," &
                                 "accountmaster.AcExiseNO AS GSTIN," &
                               "accountmaster.AcEMAIL,accountmaster.AcPIN AS PIN " &
                               "FROM accountmaster " &
                               "left join accountmaster GRP on (GRP.`TrnasID`=accountmaster.`AcGrpID`) " &
                               "left join statemaster on (accountmaster.acstate=statemaster.trnasid) " &
                               "inner join billmaster on (billmaster.`actrnasid`=accountmaster.`trnasid`) " &
                               "inner join companymaster on (billmaster.`CoID`=companymaster.`trnasid`) " &
                               "left join statemaster COSTATE on (COSTATE.`TrnasID`=companymaster.`CoState`) " &
                                " " & acHAVWhere & " group by accountmaster.`TrnasID` " & acHaving & " order by accountmaster.AcName;"
                        ' Party and city filters apply to the party itself. The state and company
                        ' filters below apply to the party's group account GRP, not to the party.
                        Case 1
                            If CHK_CMB_PARTY_v2v.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (accountmaster.`trnasid` IN(" & IdList(CHK_CMB_PARTY_v2v.EditValue) & ")) "
                            End If
                            If CMB_CITY.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (citymaster.`trnasid` IN(" & IdList(CMB_CITY.EditValue) & ")) "
                            End If
                            If CMB_AC_GRP.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (accountmaster.`AcTypeGrpID` IN(" & IdList(CMB_AC_GRP.EditValue) & ")) "
                            End If
                            If CMB_STATE.Text.Trim.Length > 0 Then
                                ' The state and company filters use the GRP account's acstate and
                                ' coid_agncy, which are also the join keys used for statemaster
                                ' and companymaster in this query.
                                acHAVWhere = acHAVWhere & " And (GRP.acstate IN(" & IdList(CMB_STATE.EditValue) & ")) "
                            End If
                            If CMB_COMPANY.Text.Trim.Length > 0 Then
                                acHAVWhere = acHAVWhere & " And (GRP.coid_agncy IN(" & IdList(CMB_COMPANY.EditValue) & ")) "
                            End If
                            ' The company joins are LEFT joins here, so IFNULL puts a single space
                            ' in the company columns of parties with no matching company. This
                            ' query has no PIN column, and CITY_WTH_PIN is always "City-PIN",
                            ' without the zero check used by the other two queries.
                            Qry = "SELECT " &
                                "ifnull(companymaster.CoShtName,space(1)) as COMP_SHRT," &
                                "ifnull(companymaster.`CoName`,space(1)) as COMPANY," &
                                "ifnull(TRIM(CONCAT(companymaster.`CoShopNo`,' ',companymaster.CoStreetRd,' ',companymaster.CoOthers,' ',companymaster.CITYNAME,' ',UPPER(CAST(IFNULL(COSTATE.StName, SPACE(1)) AS CHAR)))),space(1)) AS COMP_ADD_JOINT," &
                               "ifnull(TRIM(CONCAT(companymaster.`CoPhone`,' ',companymaster.CoMobile)),space(1)) AS COMP_PHONE," &
                               "ifnull(TRIM(companymaster.CoEmail),space(1)) AS COMP_EMAIL," &
                                "ifnull(companymaster.`GROUPNAME`,space(1)) AS COMP_GRP_NAME," &
                                "cast(concat(accountmaster.AcName,'_',lpad(accountmaster.`TrnasID`,10,'0')) as char) as PARTY_HEADER," &
                               "accountmaster.AcName AS PARTY," &
                               "accountmaster.AcFlatNo AS ADD1," &
                               "accountmaster.AcStreetRd AS ADD2," &
                               "accountmaster.AcOthers AS ADD3," &
                               "accountmaster.CityName as CITY," &
                               "TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) as CITY_WTH_PIN," &
                               "TRIM(CONCAT(accountmaster.AcFlatNo,' '," &
                               "accountmaster.AcStreetRd,' '," &
                               "accountmaster.AcOthers,' '," &
                               "accountmaster.CityName,' '," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                               "accountmaster.mobile AS MOBILE," &
                               "accountmaster.`AcPhone` AS PHONE," &
                               "accountmaster.`AcPerson` AS PERSON," &
                               "accountmaster.`AcPAN` AS PAN," &
                               "accountmaster.`AcTAN` AS TAN," &
                               "accountmaster.courier AS COURIER," &
                               "UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE," &
                                "cast(concat(GRP.AcName,'_',lpad(GRP.`TrnasID`,10,'0')) as char) as PARTY_GRP_HEADER," &
                                "CAST(LPAD(GRP.`TrnasID`,10,'0') AS CHAR) as BARTAG_GRPID, " &
                                "CAST(LPAD(accountmaster.`TrnasID`,10,'0') AS CHAR) as BARTAG_PARTYID, " &
                                "GRP.AcName AS PARTY_GRP_NAME," &
                                 "GRP.district as GRP_DISCTRICT,accountmaster.district as DISCTRICT," &
                                 "accountmaster.AcExiseNO AS GSTIN," &
                               "accountmaster.AcEMAIL " &
                               "FROM " &
                               "accountmaster left join accountmaster GRP on (GRP.`TrnasID`=accountmaster.`AcGrpID`) " &
                               "left join citymaster on (citymaster.`TrnasID`=accountmaster.`CityCode`) " &
                               "left join statemaster on (GRP.acstate=statemaster.trnasid) " &
                                "left join companymaster on (GRP.coid_agncy=companymaster.`trnasid`) " &
                               "left join statemaster COSTATE on (COSTATE.`TrnasID`=companymaster.`CoState`) " &
                               " " & acHAVWhere & " group by accountmaster.`TrnasID` " & acHaving & " order by accountmaster.AcName;"
                    End Select
            End Select


            ' The query runs only when a case above built one; otherwise the empty table from the
            ' start is returned.
            If Qry.Trim.Length > 0 Then
                dtPrinttab = _Services.ExecuteQuery(Qry, _CONN).Tables(0)
            End If

        Catch ex As Exception
            ' An IdList parse failure or a query error both land here, before any result is
            ' assigned.
            XtraMessageBox.Show("[GetEnvelopData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dtPrinttab
    End Function

    ''' <summary>
    ''' Splits the edit value on commas, skips blank pieces and writes each piece back as an
    ''' invariant-culture integer. For example, "12, 7,,30" gives "12,7,30", and an empty value
    ''' gives "". A non-numeric piece makes Long.Parse throw, which ends in GetEnvelopData's catch.
    ''' </summary>
    Private Function IdList(ByVal value As Object) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each part As String In Convert.ToString(value).Split(","c)
            If part.Trim.Length > 0 Then
                ids.Add(Long.Parse(part.Trim, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", ids)
    End Function

    'PREVIEW
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' For type index 1, in both RB_GRP modes, a menu must be checked before previewing; type 0
        ' previews without that check.
        If CMB_TYPE.SelectedIndex = 1 Then
            If CKD_CMB_MENU.Text.Trim.Length > 0 Then
                PrintCall(False)
                ' Passes the chosen layout name, report tag and user to SetWinRepCtrlData after
                ' the preview is built.
                _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, True)
            Else
                XtraMessageBox.Show("You should specify the menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CKD_CMB_MENU.Focus()
            End If
        Else
            PrintCall(False)
            _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, True)
        End If

    End Sub

    Private Sub bItemCngLayout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bItemCngLayout.ItemClick
        ' Does nothing until a preview has created a report.
        If IsNothing(_xtraEnveloprepo) Then Exit Sub
        ' Opens the designer on the current report, then re-renders it.
        _xtraEnveloprepo.ShowDesignerDialog()
        _xtraEnveloprepo.CreateDocument(True)
        ' Reloads the layout list from the reports folder after the designer closes, then passes
        ' the current layout name on as after a preview.
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, True)

    End Sub


    ''' <summary>
    ''' Same F9 and F5 keys as the close button, handled at form level; Escape with no modifiers
    ''' toggles the layout group header open or closed.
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
        ' Triggers the preview toolbar's bar item PrintPreviewBarItem8, then reloads the layout
        ' list and calls SetWinRepCtrlData with False, where preview passes True.
        PrintPreviewBarItem8.PerformClick()
        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
    End Sub

    ''' <summary>
    ''' Refreshes the enabled controls, then shows only tab page 0 for type 0 (reloading the party
    ''' lookup with mode 2) or only tab page 1 for any other type.
    ''' </summary>
    Private Sub CMB_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_TYPE.SelectedIndexChanged
        EnbleCtrl()
        If CMB_TYPE.SelectedIndex = 0 Then
            _COMN_CTRLS.SetAccountLookUp(CKD_CMB_PARTY, 2, _COMPANYID, _CONN)
            TabbedControlGroup1.TabPages(0).Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            TabbedControlGroup1.TabPages(1).Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Else
            TabbedControlGroup1.TabPages(0).Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            TabbedControlGroup1.TabPages(1).Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    Private Sub EnbleCtrl()
        ' The date range and menu picker are used only by the type-1 queries, so they are enabled
        ' only at index 1.
        mskfrmDt.Enabled = CMB_TYPE.SelectedIndex = 1
        mskToDt.Enabled = CMB_TYPE.SelectedIndex = 1
        CKD_CMB_MENU.Enabled = CMB_TYPE.SelectedIndex = 1
    End Sub

    Private Sub CKD_CMB_PARTY_EditValueChanged(sender As Object, e As EventArgs) Handles CKD_CMB_PARTY.EditValueChanged
        If IsNothing(CKD_CMB_PARTY.EditValue) Then Exit Sub
        ' LoadAcData runs only when exactly one non-blank party is selected; a comma in the value
        ' means several parties and skips it.
        If Not CKD_CMB_PARTY.EditValue.ToString.Contains(",") Then
            If CKD_CMB_PARTY.EditValue.ToString.Trim.Length > 0 Then
                LoadAcData()
            End If
        End If

    End Sub
End Class
