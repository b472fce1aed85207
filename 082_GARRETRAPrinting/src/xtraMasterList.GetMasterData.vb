' Builds the account master list by running one MySQL query and returning the result as a
' DataTable. GetMasterData starts from accountmaster, left-joins the group, broker, location,
' transporter, student and agency-company rows, and joins ledger totals. It adds WHERE filters
' from the form's combos and check boxes, and HAVING conditions from two user-built condition
' rows. The condition rows pass through QuoteCondColumn, CheckCompareOperator and
' CheckLogicalOperator before any combo text reaches the SQL, and QuoteCondColumn needs
' _ReportTable to already hold the result columns. The column-type handler uses GetColDataType to
' decide which comparisons the first condition row offers.
Imports MySql.Data.MySqlClient
Imports C1.C1Excel
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Partial Public Class xtraMasterList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' When ColPopulate is True, the call returns only the result's column layout with no rows. On
    ''' any failure it shows a message and returns Nothing, so callers must check for Nothing before
    ''' using the table.
    ''' </summary>
    Public Function GetMasterData(ByVal ColPopulate As Boolean) As DataTable

        Dim RtnTable As New DataTable
        Dim SqlString As String = ""

        ' The (1=1) seeds let every optional filter be appended as " AND ..." without tracking
        ' whether it is the first one.
        Dim WhereCond As String = " WHERE (1=1) "
        Dim HavingCond As String = " having (1=1) "
        Dim OrderBy As String = " ORDER BY PARTY.AcName;"

        Try
            ' BALANCE is the account's total debit minus total credit, for example Dr 500 and Cr
            ' 200 give 300, and IFNULL gives 0 when the account has no ledger rows. Each *_HEADER
            ' column joins a name and an id padded to 10 digits, so id 42 becomes "_0000000042"
            ' and two accounts with the same name still differ. The garretra subquery is limited
            ' to _CompanyID, but the garretra_agency subquery is not. SETLMENT_DATE shows a single
            ' space instead of one fixed date value.
            SqlString = "SELECT UPPER(CAST(PARTY.pstatus AS CHAR)) AS PARTY_STATUS,PARTY.Percentage AS PARTY_PERCENTGE,PARTY.AcName AS PARTY,PARTY.AcFlatNo AS PARTY_ADD1,PARTY.AcStreetRd AS PARTY_ADD2, " _
                     & "PARTY.AcOthers AS PARTY_ADD3,PARTY.CityName AS PARTY_CITY,CAST(UPPER(IFNULL(statemaster.StName,SPACE(1))) AS CHAR) AS PARTY_STATE, " _
                     & "TRIM(CONCAT(PARTY.AcFlatNo,' ',PARTY.AcStreetRd,' ',PARTY.AcOthers,' ',PARTY.CityName,' ',CAST(UPPER(IFNULL(statemaster.StName,SPACE(1))) AS CHAR))) AS PARTY_ADD_JOINED, " _
                     & "PARTY.AcPIN AS PARTY_PIN,TRIM(CONCAT(PARTY.AcPhone,' ',PARTY.mobile)) AS PARTY_PHONE,PARTY.mobile as PARTY_ONLY_MOBILE,PARTY.AcPhone as PARTY_ONLY_PHONE,PARTY.AcTERMS AS PARTY_TERMS, " _
                     & "PARTY.AcPerson AS PARTY_PERSON,PARTY.AcEMAIL AS PARTY_EMAIL,PARTY.AcGSTTIN AS PARTY_GST,PARTY.AcCSTTIN AS PARTY_CST,PARTY.AcPAN AS PARTY_PAN, " _
                     & "PARTY.AcTAN AS PARTY_TAN,PARTY.AcExiseNO AS PARTY_EXCISE,PARTY_GRP.AcName AS PGRP_NAME,PARTY_GRP.AcFlatNo AS PGRP_ADD1, " _
                     & "PARTY_GRP.AcStreetRd AS PGRP_ADD2,PARTY_GRP.AcOthers AS PGRP_ADD3,PARTY_GRP.CityName PGRP_CITY, " _
                     & "TRIM(CAST(CONCAT(PARTY_GRP.AcFlatNo,' ',PARTY_GRP.AcStreetRd,' ',PARTY_GRP.AcOthers,' ',PARTY_GRP.CityName) AS CHAR)) AS PGRP_ADD_JOINED, " _
                     & "CAST(CONCAT(PARTY_GRP.AcName,'_',LPAD(PARTY_GRP.TrnasID,10,'0')) AS CHAR) AS PGRP_HEADER,IFNULL(BROKER.AcName,SPACE(1)) AS BROKER, " _
                     & "IFNULL(BROKER.AcFlatNo,SPACE(1)) AS BRK_ADD1,IFNULL(BROKER.AcStreetRd,SPACE(1)) AS BRK_ADD2,IFNULL(BROKER.AcOthers,SPACE(1)) AS BRK_ADD3, " _
                     & "IFNULL(BROKER.CityName,SPACE(1)) AS BRK_CITY,TRIM(CONCAT(IFNULL(BROKER.AcFlatNo,SPACE(1)),' ',IFNULL(BROKER.AcStreetRd,SPACE(1)),' ',IFNULL(BROKER.AcOthers,SPACE(1)),' ',IFNULL(BROKER.CityName,SPACE(1)))) AS BRK_ADD_JOINED," _
                     & "CAST(CONCAT(IFNULL(BROKER.AcName,SPACE(1)),'_',LPAD(IFNULL(BROKER.TrnasID,0),10,'0')) AS CHAR) AS BRK_HEADER, " _
                     & "IFNULL(TRIM(CONCAT(BROKER.AcPhone,' ',BROKER.mobile)),SPACE(1)) AS BRK_PHONE,IFNULL(acgroupmaster.AcGpName,SPACE(1)) AS AC_GROUP, " _
                     & "IFNULL((SUM(garretra.DrAmount)-SUM(garretra.CrAmount)),0) AS BALANCE,ifnull(SUM(garretra.CrAmount),0) as CR_AMT,ifnull(SUM(garretra.drAmount),0) as DR_AMT,IFNULL(hastemaster.HasteDesc,SPACE(1)) AS HASTE, " _
                     & "CAST(CONCAT(IFNULL(hastemaster.HasteDesc,SPACE(1)),'_',LPAD(IFNULL(hastemaster.TrnasID,0),10,'0')) AS CHAR) AS HASTE_HEADER, " _
                     & "IFNULL(areamaster.AreaName,SPACE(1)) AS AREANAME,IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT,ifnull(transportermaster.gstin,space(1)) as TRANSPORT_GSTIN," _
                     & "CAST(CONCAT(IFNULL(transportermaster.TrnsName,SPACE(1)),'_',LPAD(IFNULL(transportermaster.TrnasID,0),10,'0')) AS CHAR) AS TRANSPORT_HEADER,PARTY.*, " _
                     & "CAST((CASE WHEN DATE_FORMAT(PARTY.SETLMNT_DT,'%d/%m/%Y')='26/05/1979' THEN SPACE(1) ELSE DATE_FORMAT(PARTY.SETLMNT_DT,'%d/%m/%Y') END) AS CHAR) AS SETLMENT_DATE, " _
                     & IIf(_NATURE = "AGE", "ifnull(sum(garretra_agency.DrAmount),0)+ifnull(sum(garretra_agency.crAmount),0)", "ifnull(sum(garretra.DrAmount),0)+ifnull(sum(garretra.CrAmount),0)") & " as dramt, " _
                     & "ifnull(student.st_name,'') as STUDNT_NAME,ifnull(student.PR_STD,'') AS STUDNT_STD,ifnull(student.DIVISION,'') AS STUDNT_DIV," _
                     & "ifnull(date_format(student.DATE_O_BRT,'%d/%m/%Y'),space(1)) as STUDNT_DOB,PARTY.WAPPMOB as WAPP_NO," _
                     & "ifnull(companymaster.coname,space(1)) AG_COMPANY " _
                     & "FROM accountmaster PARTY " _
                     & "left join companymaster on (companymaster.trnasid = party.coid_agncy) " _
                     & "left join accountmaster party_grp on (party.acgrpid = party_grp.trnasid) " _
                     & "left join acgroupmaster on (party.actypegrpid = acgroupmaster.trnasid) " _
                     & "left join (select actrnasid,sum(DrAmount) as DrAmount,sum(CrAmount) as CrAmount from garretra where companyid=" & _CompanyID & " group by actrnasid) garretra on (party.trnasid = garretra.actrnasid) " _
                     & "left join accountmaster broker on (party.acbrokercode = broker.trnasid) " _
                     & "left join transportermaster on (party.trnsprtrcode = transportermaster.trnasid) " _
                     & "left join areamaster on (party.areacode = areamaster.trnasid) " _
                     & "left join hastemaster on (party.hastecode = hastemaster.trnasid) " _
                     & "left join statemaster on (party.acstate = statemaster.trnasid) " _
                     & "left join (select actrnasid,sum(DrAmount) as DrAmount,sum(CrAmount) as CrAmount from garretra_agency group by actrnasid) garretra_agency on (party.trnasid = garretra_agency.actrnasid) " _
                     & "left join student on (student.trnasid = party.studnt_id) "

            ' (1=-1) is never true, so the query returns no rows but still gives the full set of
            ' result columns.
            If ColPopulate = True Then
                WhereCond = " WHERE (1=-1) "
            Else
                ' The from-date text is parsed here. Text that does not parse throws, and the
                ' Catch below turns that into a Nothing result.
                WhereCond &= " And (party.createdon>='" & DateTime.Parse(TXT_FROMDT.Text).ToString("yyyy/MM/dd") & "') "

                ' Each combo filter applies only when the combo shows some text. Its EditValue
                ' goes straight inside IN (...), so it has to be a comma-separated list of ids.
                If cmbACGrp.Text.Trim.Length > 0 Then
                    WhereCond &= " AND (PARTY.`AcTypeGrpID` IN (" & cmbACGrp.EditValue & ")) "
                End If

                If cmbBroker.Text.Trim.Length > 0 Then
                    WhereCond &= " AND (PARTY.AcBrokerCode IN (" & cmbBroker.EditValue & ")) "
                End If

                If CMB_AREA.Text.Trim.Length > 0 Then
                    WhereCond &= " AND (PARTY.AreaCode IN (" & CMB_AREA.EditValue & ")) "
                End If

                If CMB_CITY.Text.Trim.Length > 0 Then
                    WhereCond &= " AND (PARTY.CityCode IN (" & CMB_CITY.EditValue & ")) "
                End If

                If CMB_STATE.Text.Trim.Length > 0 Then
                    WhereCond &= " AND (PARTY.AcState IN (" & CMB_STATE.EditValue & ")) "
                End If

                ' "NONE" turns this filter off. Any other text is bound through the @DocBy
                ' parameter.
                If CMB_DOC_BY.Text <> "NONE" Then
                    WhereCond &= " AND (PARTY.doc_by=@DocBy) "
                End If

                ' Keeps only parties whose acexiseno field holds exactly 15 characters after
                ' trimming.
                If CHK_REGPARTY.Checked Then
                    WhereCond &= " and (length(trim(party.acexiseno))=15) "
                End If

                ' With grouping on, the chosen party ids go through GetPartyGroupIDs before the IN
                ' list is built. With grouping off, they are used as they are.
                If CHK_GROUP.Checked = True Then
                    If CHK_CMB_PARTY.Text.Trim.Length > 0 Then
                        WhereCond &= " AND (PARTY.TrnasID IN (" & _COMNFUNC.GetPartyGroupIDs(CHK_CMB_PARTY.EditValue, _CONN) & ")) "
                    End If
                Else
                    If CHK_CMB_PARTY.Text.Trim.Length > 0 Then
                        WhereCond &= " AND (PARTY.TrnasID IN (" & CHK_CMB_PARTY.EditValue & ")) "
                    End If
                End If

                ' These filters apply only to the agency variant. The same _NATURE value also
                ' decides, in the SELECT, which ledger feeds dramt.
                If _NATURE = "AGE" Then
                    If CMB_COMPANY.Text.Trim.Length > 0 Then
                        WhereCond &= " AND (PARTY.coid_agncy IN (" & CMB_COMPANY.EditValue & ")) "
                    End If
                    ' The item filter is added only when the config tag reads 1, and the tag
                    ' defaults to 0.
                    If _CONFIG.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.IsExternalStudentDB, _CONN, 0) = 1 Then 'external data
                        If CMB_ITEM.Text.Trim.Length > 0 Then
                            WhereCond &= " AND (PARTY.item IN (" & _COMNFUNC.GetComaSeperatedString(CMB_ITEM.EditValue) & ")) "
                        End If
                    End If
                    ' COM_MODE is compared with the combo's SelectedIndex, so the order of the
                    ' combo items must match the stored codes. "ALL" adds no filter.
                    If CMB_COMM_MODE.Text.ToUpper <> "ALL" Then
                        WhereCond &= " AND (PARTY.COM_MODE=" & CMB_COMM_MODE.SelectedIndex & ") "
                    End If

                    ' Index 0 adds no filter and index 1 keeps COMM='1'. Any other index,
                    ' including -1 when nothing is selected, keeps COMM='0'.
                    Select Case CMB_COMM_PAYMENT.SelectedIndex
                        Case 0

                        Case 1
                            WhereCond &= " AND (PARTY.COMM='1') "
                        Case Else
                            WhereCond &= " AND (PARTY.COMM='0') "
                    End Select

                End If

                ' Only "LIMIT ONLY" narrows the rows, and every other text adds nothing.
                Select Case CMB_FILTERS.Text.ToUpper
                    Case "NONE"

                    Case "LIMIT ONLY"
                        WhereCond &= " AND (PARTY.SETLMNT_PERC>0) "

                End Select

                If CHK_NO_MOBLE.Checked Then
                    WhereCond &= " AND length(trim(PARTY.mobile))=0 "
                End If

                'CONDITION
                If cmbCondCols1.Text.ToUpper.Trim <> "NONE" Then
                    ' The free conditions go in HAVING because they name result aliases. The
                    ' column name is checked against _ReportTable and backquoted before it enters
                    ' the SQL text.
                    Dim CondCol1 As String = QuoteCondColumn(cmbCondCols1.Text)
                    Select Case cmbCondType1.Text.ToUpper
                        Case "CONTAINS"
                            ' Text cases bind the user's text as @CondText1, and CONCAT adds the %
                            ' wildcards in SQL. "COMPARE" uses LIKE on the raw text, so any % or _
                            ' the user types acts as a wildcard.
                            HavingCond &= " AND (" & CondCol1 & " like CONCAT('%',@CondText1,'%')) "
                        Case "COMPARE"
                            HavingCond &= " AND (" & CondCol1 & " like @CondText1) "
                        Case "DATE COMPARE"
                            ' The date text is parsed and matched exactly in yyyy/MM/dd form. Text
                            ' that does not parse throws, which makes the result Nothing.
                            HavingCond &= " AND (" & CondCol1 & "='" & DateTime.Parse(txtCondText1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            HavingCond &= " AND (" & CondCol1 & " like CONCAT(@CondText1,'%')) "
                        Case "END WITH"
                            HavingCond &= " AND (" & CondCol1 & " like CONCAT('%',@CondText1)) "
                        ' Both EMPTY and NOT EMPTY compare with '', so a NULL value matches
                        ' neither under SQL NULL rules.
                        Case "EMPTY"
                            HavingCond &= " AND (" & CondCol1 & " ='" & "') "
                        Case "NOT EMPTY"
                            HavingCond &= " AND (" & CondCol1 & " <>'" & "') "
                        Case Else
                            ' Numeric comparison: the operator must be one of six allowed symbols,
                            ' and Val reads the leading number from the text. For example, ">="
                            ' with "12abc" becomes ">= 12", and text with no leading number
                            ' becomes 0.
                            HavingCond &= " AND (" & CondCol1 & CheckCompareOperator(cmbCondType1.Text) & Val(txtCondText1.Text) & ") "
                    End Select
                End If

                ' The second row is joined to the first by AND or OR. AND binds tighter than OR in
                ' SQL, so choosing OR gives ((1=1) AND first) OR second.
                If cmbCondCols2.Text.ToUpper.Trim <> "NONE" Then
                    Dim CondCol2 As String = QuoteCondColumn(cmbCondCols2.Text)
                    ' The join word has to be exactly AND or OR, or an exception goes to the
                    ' Catch.
                    Dim CondJoin As String = CheckLogicalOperator(cmbOperator.Text)
                    Select Case cmbCondType2.Text.ToUpper
                        Case "CONTAINS"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " like CONCAT('%',@CondText2,'%')) "
                        Case "COMPARE"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " like @CondText2) "
                        Case "DATE COMPARE"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & "='" & DateTime.Parse(txtCondText2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " like CONCAT(@CondText2,'%')) "
                        Case "END WITH"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " like CONCAT('%',@CondText2)) "
                        Case "EMPTY"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " ='" & "') "
                        Case "NOT EMPTY"
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & " <>'" & "') "
                        Case Else
                            HavingCond &= " " & CondJoin & " (" & CondCol2 & CheckCompareOperator(cmbCondType2.Text) & Val(txtCondText2.Text) & ") "

                    End Select
                End If


            End If

            ' The existing HAVING body is wrapped in parentheses before dramt<>0 is added, so an
            ' OR from the second row cannot get around it. For example, " having (1=1) AND (a) OR
            ' (b) " becomes " having ((1=1) AND (a) OR (b) ) and (dramt<>0)". dramt adds debit and
            ' credit, so it is zero only for accounts whose postings total zero. This runs even
            ' when ColPopulate is True.
            If CHK_TRNITM.Checked = True Then
                HavingCond = " having (" & HavingCond.Substring(" having ".Length) & ") and (dramt<>0) "
            End If


            ' The free conditions go in HAVING because they name result aliases such as BALANCE or
            ' PGRP_NAME, and WHERE cannot see aliases. The ledger tables are summed per account
            ' before the join and GROUP BY PARTY.TrnasID gives one row per account, so each SUM is
            ' a per-account total.
            SqlString &= WhereCond & " GROUP BY PARTY.TrnasID " & HavingCond & OrderBy

            ' The command timeout is copied from the connection's timeout. All three parameters
            ' are bound on every run, whichever clauses actually use them.
            Using MyCommand As New MySqlDataAdapter(SqlString, _CONN)
                MyCommand.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                MyCommand.SelectCommand.Parameters.AddWithValue("@DocBy", CMB_DOC_BY.Text)
                MyCommand.SelectCommand.Parameters.AddWithValue("@CondText1", txtCondText1.Text)
                MyCommand.SelectCommand.Parameters.AddWithValue("@CondText2", txtCondText2.Text)
                MyCommand.Fill(RtnTable)
            End Using

        Catch ex As Exception
            ' Any failure, including bad dates or a rejected condition, ends with Nothing and a
            ' warning showing which method failed.
            RtnTable = Nothing
            XtraMessageBox.Show("[GetMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return RtnTable

    End Function

    ''' <summary>
    ''' Preview is passed on to PrintCall, which F5 also reaches through PerformClick.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        PrintCall()
    End Sub

    ''' <summary>
    ''' F5 triggers preview and F9 triggers close, but only when Alt, Ctrl and Shift are all up.
    ''' PerformClick sends both through the buttons' own Click handlers.
    ''' </summary>
    Private Sub xtraVATFrm201_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Alt = False And e.Control = False And e.Shift = False Then
            If e.KeyCode = Keys.F5 Then
                btnPreview.PerformClick()
            End If
        End If
        If e.Alt = False And e.Control = False And e.Shift = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only names that are columns of _ReportTable are accepted, and anything else throws. Inner
    ''' backquotes are doubled, so a`b becomes `a``b`.
    ''' </summary>
    Private Function QuoteCondColumn(ByVal ColName As String) As String
        If _ReportTable Is Nothing OrElse ColName Is Nothing OrElse Not _ReportTable.Columns.Contains(ColName) Then
            Throw New ArgumentException("Unknown column: " & ColName)
        End If
        Return "`" & ColName.Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' A null operator is treated as "" and rejected. The six allowed symbols are returned trimmed,
    ''' so " &gt;= " gives "&gt;=".
    ''' </summary>
    Private Function CheckCompareOperator(ByVal Op As String) As String
        Select Case If(Op, "").Trim
            Case "=", ">", ">=", "<", "<=", "<>"
                Return Op.Trim
            Case Else
                Throw New ArgumentException("Unknown condition: " & Op)
        End Select
    End Function

    ''' <summary>
    ''' The case of the text does not matter, so "or" becomes "OR". Anything else, including null,
    ''' throws.
    ''' </summary>
    Private Function CheckLogicalOperator(ByVal Op As String) As String
        Select Case If(Op, "").Trim.ToUpper
            Case "AND", "OR"
                Return Op.Trim.ToUpper
            Case Else
                Throw New ArgumentException("Unknown operator: " & Op)
        End Select
    End Function

    ''' <summary>
    ''' Returns the upper-cased .NET type name of a _ReportTable column, such as "STRING" or
    ''' "DATETIME". It returns "" for "NONE", and on any error it shows a warning and returns "".
    ''' </summary>
    Private Function GetColDataType(ByVal ColName As String) As String
        Dim DBFldType As String = ""
        Try

            If ColName.Trim.ToUpper <> "NONE" Then
                DBFldType = _ReportTable.Columns(ColName).DataType.Name.ToUpper
            End If
        Catch ex As Exception
            DBFldType = ""
            XtraMessageBox.Show("[GetColDataType]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return DBFldType
    End Function

    ''' <summary>
    ''' Rebuilds the first condition row's comparison choices, and the row-join choices, whenever
    ''' the first condition column changes. The BeginUpdate/EndUpdate pairs group the item changes
    ''' into one refresh per list.
    ''' </summary>
    Private Sub cmbCondCols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols1.SelectedIndexChanged

        cmbCondType1.Properties.BeginUpdate()
        cmbCondType1.Properties.Items.Clear()


        cmbOperator.Properties.BeginUpdate()
        cmbOperator.Properties.Items.Clear()

        cmbCondType1.Enabled = True
        txtCondText1.Enabled = True
        cmbOperator.Enabled = True

        ' Only the first three letters of the type name are checked. "STR" gives text matches,
        ' "DAT" gives the date comparison, and every other type, such as DECIMAL or INT32, falls
        ' through to the numeric operators. An empty type, from "NONE", no selection or an error,
        ' clears and disables the row and the join combo.
        Select Case Mid(GetColDataType(cmbCondCols1.SelectedItem), 1, 3)
            Case ""
                cmbCondType1.Text = ""
                txtCondText1.Text = ""
                cmbCondType1.Enabled = False
                txtCondText1.Enabled = False
                cmbOperator.Text = ""
                cmbOperator.Enabled = False
            Case "STR"
                cmbCondType1.Properties.Items.Add("Contains")
                cmbCondType1.Properties.Items.Add("Compare")
                cmbCondType1.Properties.Items.Add("Start With")
                cmbCondType1.Properties.Items.Add("End With")
                cmbCondType1.Properties.Items.Add("Empty")
                cmbCondType1.Properties.Items.Add("Not Empty")
                ' Selecting index 0 puts a valid choice in place at once, so GetMasterData never
                ' reads an empty condition type for an active column.
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0
            Case "DAT"
                cmbCondType1.Properties.Items.Add("Date Compare")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0

            Case Else
                cmbCondType1.Properties.Items.Add("=")
                cmbCondType1.Properties.Items.Add(">")
                cmbCondType1.Properties.Items.Add(">=")
                cmbCondType1.Properties.Items.Add("<")
                cmbCondType1.Properties.Items.Add("<=")
                cmbCondType1.Properties.Items.Add("<>")
                cmbCondType1.SelectedIndex = 0

                cmbOperator.Properties.Items.Add("AND")
                cmbOperator.Properties.Items.Add("OR")
                cmbOperator.SelectedIndex = 0

        End Select
        ' Both lists are released only after all their items are in place, which keeps each
        ' BeginUpdate matched by an EndUpdate on every branch.
        cmbCondType1.Properties.EndUpdate()
        cmbOperator.Properties.EndUpdate()

    End Sub


End Class
