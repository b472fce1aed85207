' Builds and runs the MySQL query behind the agency final report, returning one row per
' garretra_agency entry joined with supplier, customer, account group, city, state, area, company
' and bill data. GetAGFinal reads the form's filter controls, appends WHERE and HAVING fragments,
' and binds text and list selections as parameters. BuildInList turns comma-separated selections
' into numbered parameters collected in a list the caller owns, while QuoteName,
' ComparisonOperator and LogicalOperator limit what user text can become a column name or
' operator. GetCutomerGroups and GetSupllierGroups widen selected accounts to their whole account
' group and return a literal ID list. SetAddLessColums builds an empty table whose columns follow
' the ENTRY_TYPE values the main query produces.
Imports C1.Win.C1Input
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports DevExpress.Charts
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core.Config
Imports GARRETRA.Printing.ReportProperties
Imports System.Text.RegularExpressions
Imports GARRETRA.Validator.Interface
Imports DevExpress.XtraPrinting

Partial Public Class xtraAgFinal
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the report rows, or Nothing after showing a message box if anything throws. When
    ''' ColPopulate is True the WHERE clause can never match, so the result has the full column
    ''' layout but no rows.
    ''' </summary>
    Public Function GetAGFinal(ColPopulate As Boolean) As DataTable
        ' WHERE starts as (1=1) so every filter can be appended with a leading AND. The fixed
        ' HAVING test drops entries whose debit plus credit is zero. Rows are ordered by account
        ' date, then bill.
        Dim dts As New DataTable, _Sql As String = "", WHRCondtn As String = " WHERE (1=1) ", HAVRCondtn As String = " having ((garretra_agency.dramount+garretra_agency.cramount)<>0) ", ORDERCondtn As String = " ORDER BY `garretra_agency`.`AcDate`,garretra_agency.`Bill`;"
        ' This default text is replaced in the filtered path. It is passed as @ReportPeriod, so
        ' every row carries the same value in REPO_PERIOD.
        Dim customercity As String = "", REPORT_PERIOD As String = mskfrmDt.Text & " to " & mskTodt.Text
        ' Collects the parameters that BuildInList creates while the SQL is assembled. They are
        ' attached to the command only after the final SQL string exists.
        Dim inParams As New System.Collections.Generic.List(Of MySqlParameter)

        Try
            ' Index 1 keeps tallied entries and index 2 keeps untallied ones. Any other index adds
            ' no tally filter.
            Select Case rbFilters.SelectedIndex
                Case 1 : WHRCondtn = WHRCondtn & " AND (garretra_agency.tallied='1') "
                Case 2 : WHRCondtn = WHRCondtn & " AND (garretra_agency.tallied='0') "
            End Select

            ' ENTRY_TYPE maps ALCode 0 to _PURCHASE and negative codes to _PAYMENT. Positive codes
            ' become an underscore plus the add/less description with spaces turned to
            ' underscores, so "Freight Charge" gives "_Freight_Charge". Each *_HEADER column
            ' appends the record's TrnasID to a name, so two cities or accounts with the same name
            ' still group apart. MONTH_HEADER puts year digits before month digits so it sorts in
            ' date order. All joins are LEFT, so an entry with no matching master row is still
            ' returned with NULLs.
            _Sql = "SELECT @ReportPeriod AS REPO_PERIOD, " &
                    "`garretra_agency`.`Slips` AS SLIPNO," &
                    "IFNULL(companymaster.CoShtName,SPACE(1)) AS CO_SHRT," &
                    "garretra_agency.`BillID` AS BIL_ID," &
                    "garretra_agency.`VoucherNo` AS VHNO," &
                    " garretra_agency.Bill AS BILNO," &
                    "garretra_agency.MenuType AS MENU_TYPE," &
                    "garretra_agency.DrAmount AS DRAMT," &
                    "garretra_agency.CrAmount AS CRAMT," &
                    " (garretra_agency.DrAmount+garretra_agency.CrAmount) AS AMOUNT," &
                    "garretra_agency.AcDate AS TRN_DT," &
                    "garretra_agency.ALCode AS AL_CODE," &
                    " garretra_agency.`TotalPcs` AS PCS," &
                    "garretra_agency.`TotalQty` AS QTY," &
                    "SUPP.AcName AS SUPP_NAME," &
                    "SUPP.AcFlatNo AS SUPP_ADD1," &
                    " SUPP.AcStreetRd AS SUPP_ADD2," &
                    "SUPP.AcOthers AS SUPP_ADD3," &
                    "SUPP.CityName AS SUPP_CITY," &
                    "CONCAT(SUPP.AcPhone,' ',SUPP.mobile) AS SUPP_PHONE," &
                    " CONCAT(SUPP.AcName,' ',SUPP.AcFlatNo,' ',SUPP.AcStreetRd,' ',SUPP.AcOthers,' ',SUPP.CityName) AS SUPP_ADD_JOINED," &
                    " CAST(IFNULL(CONCAT(SUPP_CITY.CityName,'_',SUPP_CITY.TrnasID),SPACE(1)) AS CHAR) AS SUPP_CITY_HEADER," &
                    " CUST.AcName AS CUST_NAME," &
                    "CUST.AcFlatNo AS CUST_ADD1," &
                    "CUST.AcStreetRd AS CUST_ADD2," &
                    "CUST.AcOthers AS CUST_ADD3," &
                    " CUST.CityName AS CUST_CITY," &
                    "IFNULL(UPPER(CUST_STATE.StName),SPACE(1)) AS CUST_STATE," &
                    " CONCAT(CUST.AcName,' ',CUST.AcFlatNo,' ',CUST.AcStreetRd,' ',CUST.AcOthers,' ',CUST.CityName,' ',IFNULL(UPPER(CUST_STATE.StName),SPACE(1))) AS CUST_ADD_JOINED," &
                    " CAST(CONCAT(CUST.AcName,'_',CUST.TrnasID) AS CHAR) AS CUST_HEADER," &
                    "CAST(CONCAT(SUPP.AcName,'_',SUPP.TrnasID) AS CHAR) AS SUPP_HEADER," &
                    " CAST(CONCAT(AC_GRP.AcName,'_',AC_GRP.TrnasID) AS CHAR) AS SUPP_GRP_HEADER," &
                    " CONCAT(CUST.AcPhone,' ',CUST.mobile) AS CUST_PHONE," &
                    " CAST(IFNULL(CONCAT(CUST_CITY.CityName,'_',CUST_CITY.TrnasID),SPACE(1)) AS CHAR) AS CUST_CITY_HEADER," &
                    " CAST(IFNULL(CONCAT(UPPER(CUST_STATE.StName),'_',CUST_STATE.TrnasID),SPACE(1)) AS CHAR) AS CUST_STATE_HEADER," &
                    " AC_GRP.AcName AS SUPP_GRP_NAME," &
                    "AC_GRP.AcFlatNo AS SUPP_GRP_ADD1," &
                    "AC_GRP.AcStreetRd AS SUPP_GRP_ADD2," &
                    "AC_GRP.AcOthers AS SUPP_GRP_ADD3," &
                    " AC_GRP.CityName AS SUPP_GRP_CITY," &
                    "CONCAT(AC_GRP.AcPhone,' ',AC_GRP.mobile) AS SUPP_GRP_PHONE," &
                    " CAST((CASE WHEN garretra_agency.ALCode = 0 THEN '_PURCHASE' ELSE (CASE WHEN garretra_agency.ALCode < 0 THEN '_PAYMENT' ELSE CONCAT('_',REPLACE(TRIM(addless_master.ALDescptn),' ','_'))  END) END) AS CHAR) AS ENTRY_TYPE," &
                    " (garretra_agency.`DrAmount`-garretra_agency.`CrAmount`) AS BALANCE," &
                    "IFNULL(areamaster.AreaName,SPACE(1)) as AREA," &
                    "acgroupmaster.AcGpName as AC_GROUP," &
                    "billmaster.LOTNO AS ITEMS, UPPER(CAST(MONTHNAME(garretra_agency.AcDate) AS CHAR)) AS MONTHS," &
                    "CAST(DATE_FORMAT(garretra_agency.AcDate,'%Y%m') AS CHAR) AS MONTH_HEADER " &
                    "FROM garretra_agency " &
                    "LEFT JOIN addless_master ON (garretra_agency.ALCode = addless_master.TrnasID) " &
                    "LEFT JOIN accountmaster SUPP ON (garretra_agency.RefAcTrnasID = SUPP.TrnasID) " &
                    "LEFT JOIN accountmaster CUST ON (garretra_agency.`AcTrnasID` = CUST.TrnasID) " &
                    "LEFT JOIN acgroupmaster ON (SUPP.AcTypeGrpID = acgroupmaster.TrnasID) " &
                    "LEFT JOIN accountmaster AC_GRP ON (garretra_agency.GCODE = AC_GRP.TrnasID) " &
                    "LEFT JOIN statemaster CUST_STATE ON (CUST.AcState = CUST_STATE.TrnasID) " &
                    "LEFT JOIN citymaster SUPP_CITY ON (SUPP.CityCode = SUPP_CITY.TrnasID) " &
                    "LEFT JOIN citymaster CUST_CITY ON (CUST.CityCode = CUST_CITY.TrnasID) " &
                    "LEFT JOIN areamaster ON (SUPP.AreaCode = areamaster.TrnasID) " &
                    "LEFT JOIN companymaster ON (garretra_agency.`CompanyID` = companymaster.TrnasID) " &
                    "LEFT JOIN billmaster ON (`garretra_agency`.`BillID`=billmaster.`TrnasID` and `billmaster`.`MenuType`=10001) "

            ' This replaces the whole WHERE clause, including any tally filter, with a test that
            ' never holds.
            If ColPopulate = True Then
                WHRCondtn = " WHERE (1=-1) "
            Else
                ' The entire cmbAcGroups text is bound as a single @AcGroup value, so IN compares
                ' AcGpName against that one string.
                WHRCondtn = WHRCondtn & " AND (AC_GRP.AcGpName IN (@AcGroup)) "
                ' Both voucher numbers must be above zero to filter by voucher range; "0" to "50"
                ' falls back to the date range. DateTime.Parse uses the current culture, and text
                ' it cannot read throws into the Catch below.
                If Val(TXT_VHR_FRM.Text) > 0 And Val(TXT_VHR_TO.Text) > 0 Then
                    REPORT_PERIOD = "Voucher from " & TXT_VHR_FRM.Text & " to " & TXT_VHR_TO.Text
                    WHRCondtn = WHRCondtn & " AND (garretra_agency.VoucherNo BETWEEN @VhrFrom AND @VhrTo) "
                Else
                    REPORT_PERIOD = "Entry date from " & mskfrmDt.Text & " to " & mskTodt.Text
                    WHRCondtn = WHRCondtn & " AND (garretra_agency.PostingDate BETWEEN '" & DateTime.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & DateTime.Parse(mskTodt.Text).ToString("yyyy/MM/dd") & "') "
                End If
                WHRCondtn = WHRCondtn & " AND (AC_GRP.AcGpName IN (@AcGroup)) "

                ' The mode decides separately for customers and suppliers whether to match the
                ' picked accounts directly or widen them to their whole account group. Index 0
                ' matches both directly, 1 widens customers, 2 widens suppliers and 3 widens both.
                Select Case cmbMode.SelectedIndex
                    Case 0
                        ' An empty selection adds no filter. A selection such as "5,9" becomes IN
                        ' (@Custmr_0,@Custmr_1).
                        If cmbCustmr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.TrnasID IN (" & BuildInList(cmbCustmr.EditValue, "Custmr", inParams) & ")) "
                        If cmbSupplr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (SUPP.TrnasID IN (" & BuildInList(cmbSupplr.EditValue, "Supplr", inParams) & ")) "
                    Case 1
                        ' The group helpers return literal IDs rather than parameters. Their
                        ' "NULL" result for no rows gives IN (NULL), which matches no row.
                        If cmbCustmr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.TrnasID IN (" & GetCutomerGroups() & ")) "
                        If cmbSupplr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (SUPP.TrnasID IN (" & BuildInList(cmbSupplr.EditValue, "Supplr", inParams) & ")) "
                    Case 2
                        If cmbCustmr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.TrnasID IN (" & BuildInList(cmbCustmr.EditValue, "Custmr", inParams) & ")) "
                        If cmbSupplr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (SUPP.TrnasID IN (" & GetSupllierGroups() & ")) "
                    Case 3
                        If cmbCustmr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.TrnasID IN (" & GetCutomerGroups() & ")) "
                        If cmbSupplr.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (SUPP.TrnasID IN (" & GetSupllierGroups() & ")) "
                End Select

                ' Each list uses its own prefix, so its parameter names cannot clash with the
                ' customer or supplier names in the same inParams list.
                If cmbCustmrCity.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.CityCode IN (" & BuildInList(cmbCustmrCity.EditValue, "CustCity", inParams) & ")) "
                If cmbCustmrState.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (CUST.AcState IN (" & BuildInList(cmbCustmrState.EditValue, "CustState", inParams) & ")) "
                If cmbSupplrCity.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (SUPP.CityCode IN (" & BuildInList(cmbSupplrCity.EditValue, "SuppCity", inParams) & ")) "
                If cmbCompany.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (garretra_agency.`CompanyID` IN (" & BuildInList(cmbCompany.EditValue, "Company", inParams) & ")) "
                If cmbArea.EditValue.ToString.Trim.Length > 0 Then WHRCondtn = WHRCondtn & " AND (areamaster.`TrnasID` IN (" & BuildInList(cmbArea.EditValue, "Area", inParams) & ")) "
                ' Marks where the fixed amount test ends, so the condition 2 block can split the
                ' user conditions off after it.
                Dim havLen As Integer = HAVRCondtn.Length
                ' The column name is always backtick-quoted, and text types bind txtCondText1 as
                ' @CondText1 with the LIKE wildcards added in SQL. For any other type,
                ' ComparisonOperator checks the operator and Val turns the text into a number. For
                ' example, ">=" with "1500" on AMOUNT gives (`AMOUNT`>=1500), and non-numeric text
                ' becomes 0.
                If (Not cmbCondCols1.Text.ToUpper.Trim = "NONE") Then
                    Select Case cmbCondType1.Text.ToUpper
                        Case "CONTAINS" : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & " like CONCAT('%',@CondText1,'%')) "
                        Case "COMPARE" : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & " like @CondText1) "
                        Case "DATE COMPARE" : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & "='" & DateTime.Parse(txtCondText1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH" : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & " like CONCAT(@CondText1,'%')) "
                        Case "END WITH" : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & " like CONCAT('%',@CondText1)) "
                        Case Else : HAVRCondtn = HAVRCondtn & " AND (" & QuoteName(cmbCondCols1.Text) & ComparisonOperator(cmbCondType1.Text) & Val(txtCondText1.Text) & ") "
                    End Select
                End If
                ' The second condition is joined to condition 1, and both are then grouped in
                ' parentheses after the amount test, so the amount test always applies. A TRUE or
                ' FALSE seed leaves condition 2 on its own when condition 1 is NONE.
                If (Not cmbCondCols2.Text.ToUpper.Trim = "NONE") Then
                    ' LogicalOperator throws on anything other than AND, OR or XOR, so an invalid
                    ' choice ends in the Catch below.
                    Select Case cmbCondType2.Text.ToUpper
                        Case "CONTAINS" : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & " like CONCAT('%',@CondText2,'%')) "
                        Case "COMPARE" : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & " like @CondText2) "
                        Case "DATE COMPARE" : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & "='" & DateTime.Parse(txtCondText2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH" : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & " like CONCAT(@CondText2,'%')) "
                        Case "END WITH" : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & " like CONCAT('%',@CondText2)) "
                        Case Else : HAVRCondtn = HAVRCondtn & " " & LogicalOperator(cmbOperator.Text) & " (" & QuoteName(cmbCondCols2.Text) & ComparisonOperator(cmbCondType2.Text) & Val(txtCondText2.Text) & ") "
                    End Select
                    ' Example: condition 1 NONE, OR, and CONTAINS on SUPP_NAME give the seed plus
                    ' " AND (FALSE OR (`SUPP_NAME` like ...)) ". With condition 1 set, the group
                    ' reads (TRUE AND (c1) OR (c2)). AND binds tighter, so that reduces to c1 OR
                    ' c2.
                    HAVRCondtn = HAVRCondtn.Substring(0, havLen) & " AND (" & If(cmbCondCols1.Text.ToUpper.Trim = "NONE" AndAlso LogicalOperator(cmbOperator.Text) <> "AND", "FALSE", "TRUE") & HAVRCondtn.Substring(havLen) & ") "
                End If
            End If
            ' The pieces must stay in this order, WHERE then HAVING then ORDER BY, for the SQL to
            ' parse.
            _Sql = _Sql & WHRCondtn & HAVRCondtn & ORDERCondtn

            Using mda = New MySqlDataAdapter(_Sql, _CONN)
                ' Reuses the connection's timeout value as the command timeout.
                mda.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' These fixed parameters are added whether or not their placeholders appear in the
                ' assembled SQL.
                mda.SelectCommand.Parameters.AddWithValue("@ReportPeriod", REPORT_PERIOD)
                mda.SelectCommand.Parameters.AddWithValue("@AcGroup", cmbAcGroups.Text)
                mda.SelectCommand.Parameters.AddWithValue("@VhrFrom", Val(TXT_VHR_FRM.Text))
                mda.SelectCommand.Parameters.AddWithValue("@VhrTo", Val(TXT_VHR_TO.Text))
                mda.SelectCommand.Parameters.AddWithValue("@CondText1", txtCondText1.Text)
                mda.SelectCommand.Parameters.AddWithValue("@CondText2", txtCondText2.Text)
                ' Adds the list parameters built above, whose names follow the @Prefix_N pattern
                ' from BuildInList.
                For Each p As MySqlParameter In inParams
                    mda.SelectCommand.Parameters.Add(p)
                Next
                mda.Fill(dts)
            End Using
        Catch ex As Exception
            ' Callers get Nothing on failure and must check for it before binding the result.
            dts = Nothing
            XtraMessageBox.Show("[GetAGFinal]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return dts
    End Function

    Private Function BuildInList(values As Object, prefix As String, params As System.Collections.Generic.List(Of MySqlParameter)) As String
        Dim names As New System.Collections.Generic.List(Of String)
        Dim i As Integer = 0
        For Each item As String In values.ToString.Split(","c)
            Dim name As String = "@" & prefix & "_" & i.ToString()
            Dim num As Long
            If Long.TryParse(item.Trim(), num) Then
                params.Add(New MySqlParameter(name, num))
            Else
                params.Add(New MySqlParameter(name, item.Trim()))
            End If
            names.Add(name)
            i += 1
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Backtick-quotes each dotted part and doubles embedded backticks. For example,
    ''' "garretra_agency.Bill" becomes "`garretra_agency`.`Bill`" and "a`b" becomes "`a``b`".
    ''' </summary>
    Private Shared Function QuoteName(name As String) As String
        Dim parts As String() = name.Trim().Split("."c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = "`" & parts(i).Trim().Replace("`", "``") & "`"
        Next
        Return String.Join(".", parts)
    End Function

    ''' <summary>
    ''' Only the seven listed operators pass, returned trimmed; anything else throws
    ''' ArgumentException. The result is placed straight into SQL, so this list is the only source
    ''' of operator text.
    ''' </summary>
    Private Shared Function ComparisonOperator(op As String) As String
        Select Case op.Trim()
            Case "=", "<>", "!=", "<", ">", "<=", ">=" : Return op.Trim()
        End Select
        Throw New ArgumentException("Invalid comparison: " & op)
    End Function

    ''' <summary>
    ''' Matching ignores case, and the result is upper-cased, so "or" returns "OR". The check
    ''' against "AND" in GetAGFinal depends on that upper-casing.
    ''' </summary>
    Private Shared Function LogicalOperator(op As String) As String
        Select Case op.Trim().ToUpper()
            Case "AND", "OR", "XOR" : Return op.Trim().ToUpper()
        End Select
        Throw New ArgumentException("Invalid operator: " & op)
    End Function

    ''' <summary>
    ''' Self-joins accountmaster to find every account sharing an AcGrpID with a selected SALE
    ''' account, and returns their IDs as a comma-separated literal for an IN list. On error it
    ''' shows a message and returns whatever was built before the failure.
    ''' </summary>
    Private Function GetCutomerGroups() As String
        Dim ALLUPITEMList1 As String = "", _Sql As String = ""
        Dim dts6 As DataTable = New DataTable
        Dim inParams As New System.Collections.Generic.List(Of MySqlParameter)

        Try
            ' Without a customer selection the account filter is dropped, so every account in a
            ' group holding any SALE account is returned. GROUP BY removes duplicates when several
            ' selected accounts share one group.
            _Sql = "SELECT ACGROUPS.TrnasID AS ID " &
                    "FROM accountmaster ACGROUPS " &
                    "LEFT JOIN accountmaster ON (accountmaster.AcGrpID = ACGROUPS.AcGrpID) " &
                    "WHERE " & If(cmbCustmr.EditValue.ToString.Trim.Length > 0, "(accountmaster.TrnasID IN (" & BuildInList(cmbCustmr.EditValue, "Custmr", inParams) & ")) AND ", "") &
                    " (accountmaster.AC_TR_TYPE = 'SALE') " &
                    "GROUP BY ACGROUPS.TrnasID;"
            Using mda = New MySqlDataAdapter(_Sql, _CONN)
                For Each p As MySqlParameter In inParams
                    mda.SelectCommand.Parameters.Add(p)
                Next
                mda.Fill(dts6)
            End Using
            For Each dtrow As DataRow In dts6.Rows
                ALLUPITEMList1 &= (dtrow.Item("ID")).ToString & ","
            Next
            ' Drops the trailing comma, so "3,7," becomes "3,7". No rows give NULL, which matches
            ' no ID.
            If ALLUPITEMList1.Length > 0 Then ALLUPITEMList1 = Mid(ALLUPITEMList1, 1, ALLUPITEMList1.Length - 1) Else ALLUPITEMList1 = "NULL"
        Catch ex As Exception
            XtraMessageBox.Show("[GetCutomerGroups]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on both the success and error paths, so the working table is always released.
            dts6.Dispose()
        End Try
        Return ALLUPITEMList1
    End Function

    ''' <summary>
    ''' Works like GetCutomerGroups, but starts from the supplier selection and PURC accounts.
    ''' </summary>
    Private Function GetSupllierGroups() As String
        Dim ALLUPITEMList1 As String = "", _Sql As String = ""
        Dim dts6 As DataTable = New DataTable
        Dim inParams As New System.Collections.Generic.List(Of MySqlParameter)

        Try
            _Sql = "SELECT ACGROUPS.TrnasID AS ID " &
                    "FROM accountmaster ACGROUPS " &
                    "LEFT JOIN accountmaster ON (accountmaster.AcGrpID = ACGROUPS.AcGrpID) " &
                    "WHERE " & If(cmbSupplr.EditValue.ToString.Trim.Length > 0, "(accountmaster.TrnasID IN (" & BuildInList(cmbSupplr.EditValue, "Supplr", inParams) & ")) AND ", "") &
                    " (accountmaster.AC_TR_TYPE = 'PURC') " &
                    "GROUP BY ACGROUPS.TrnasID;"
            Using mda = New MySqlDataAdapter(_Sql, _CONN)
                For Each p As MySqlParameter In inParams
                    mda.SelectCommand.Parameters.Add(p)
                Next
                mda.Fill(dts6)
            End Using
            For Each dtrow As DataRow In dts6.Rows
                ALLUPITEMList1 &= (dtrow.Item("ID")).ToString & ","
            Next
            If ALLUPITEMList1.Length > 0 Then ALLUPITEMList1 = Mid(ALLUPITEMList1, 1, ALLUPITEMList1.Length - 1) Else ALLUPITEMList1 = "NULL"
        Catch ex As Exception
            XtraMessageBox.Show("[GetSupllierGroups]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dts6.Dispose()
        End Try
        Return ALLUPITEMList1
    End Function

    ''' <summary>
    ''' Builds an empty table with Double columns named like the ENTRY_TYPE values: _PURCHASE first,
    ''' then one column per distinct add/less description used by at least one agency entry, then
    ''' _PAYMENT last. The INNER JOIN leaves out descriptions that no entry uses.
    ''' </summary>
    Private Function SetAddLessColums() As DataTable
        Dim dts As New DataTable, _Sql As String = "", FldName As String = ""
        Try
            _Sql = "SELECT DISTINCT ALDescptn " &
                    "FROM addless_master INNER JOIN garretra_agency ON (garretra_agency.ALCode=addless_master.TrnasID) " &
                    "ORDER BY ALDescptn;"
            dts.Columns.Add("_PURCHASE", GetType(Double))
            For Each ALrow As DataRow In _Services.ExecuteQuery(_Sql, _CONN).Tables(0).Rows
                ' Trims, upper-cases and swaps spaces for underscores, so "Freight charge" gives
                ' "_FREIGHT_CHARGE". Two descriptions that map to the same name make Columns.Add
                ' throw. The Catch then returns the columns added so far.
                FldName = "_" & ALrow.Item("ALDescptn").ToString.Trim.ToUpper.Replace(" ", "_")
                dts.Columns.Add(FldName, GetType(Double))
            Next
            dts.Columns.Add("_PAYMENT", GetType(Double))
        Catch ex As Exception
            XtraMessageBox.Show("[SetAddLessColums]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dts
    End Function

End Class
