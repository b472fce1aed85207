' Builds and runs the mill pending report: outgoing bills, their item lines and a per-bill total
' of the inward receipts recorded against them, filled into a DataTable from MySQL over _CONN.
' GetMillData puts the WHERE part together from the date range, the rbFilters choice and the
' lookup combos. It puts the HAVING part together from the pending flag and up to two user
' conditions on report columns. Those conditions rely on _ReportTable: the column combo handler
' reads a column's data type to pick the operator list, and CondColumn accepts only names present
' in that table. CondOperator accepts only operators from a fixed list. Passing ColPopulate True
' returns the result columns with no rows.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class xtraMillPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the second condition's operator list when its column changes. The first three
    ''' letters of the column's upper-cased .NET type name choose the list: STR gives text matches,
    ''' DAT gives one date comparison, and anything else (INT32, DECIMAL, DOUBLE and so on) gives
    ''' the six numeric comparison signs. Both boxes are enabled first, so only the empty-type case
    ''' leaves them disabled.
    ''' </summary>
    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCondCols2.SelectedIndexChanged

        ' BeginUpdate and EndUpdate bracket the Clear and Add calls so the list is redrawn once.
        ' The single EndUpdate after the Select keeps the pair balanced on every branch.
        cmbCondType2.Properties.BeginUpdate()
        Me.cmbCondType2.Properties.Items.Clear()
        cmbCondType2.Enabled = True
        Me.txtCondText2.Enabled = True
        ' An empty type name (NONE, or a lookup that failed) gives Mid = "" and lands in the first
        ' case. For example, DateTime gives "DATETIME" and then "DAT"; Decimal gives "DEC", which
        ' falls to Case Else.
        Select Case Mid(GetColDataType(Me.cmbCondCols2.SelectedItem), 1, 3)

            Case ""
                cmbCondType2.Text = ""
                txtCondText2.Text = ""

                cmbCondType2.Enabled = False
                Me.txtCondText2.Enabled = False

            Case "STR"

                cmbCondType2.Properties.Items.Add("Contains")
                cmbCondType2.Properties.Items.Add("Compare")
                cmbCondType2.Properties.Items.Add("Start With")
                cmbCondType2.Properties.Items.Add("End With")
                ' Index 0 makes the first entry the default. GetMillData matches these entries by
                ' their upper-cased text, so any rename here must be made there too.
                cmbCondType2.SelectedIndex = 0

            Case "DAT"

                cmbCondType2.Properties.Items.Add("Date Compare")
                cmbCondType2.SelectedIndex = 0

            Case Else

                cmbCondType2.Properties.Items.Add("=")
                cmbCondType2.Properties.Items.Add(">")
                cmbCondType2.Properties.Items.Add(">=")
                cmbCondType2.Properties.Items.Add("<")
                cmbCondType2.Properties.Items.Add("<=")
                cmbCondType2.Properties.Items.Add("<>")

                cmbCondType2.SelectedIndex = 0

        End Select
        cmbCondType2.Properties.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns the upper-cased .NET type name of a _ReportTable column, such as STRING or DATETIME,
    ''' or "" for NONE in any case with surrounding spaces. An unknown name, a null name or a null
    ''' table makes the lookup throw. That is caught here, shown in a message box and returned as
    ''' "", so callers treat it like NONE.
    ''' </summary>
    Private Function GetColDataType(ColName As String) As String
        GetColDataType = ""

        Try
            If ColName.Trim.ToUpper <> "NONE" Then
                GetColDataType = _ReportTable.Columns(ColName).DataType.Name.ToUpper

            End If

        Catch ex As Exception
            GetColDataType = ""

            XtraMessageBox.Show("[GetColDataType]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Turns user-chosen column text into the ColumnName stored in _ReportTable, so only names of
    ''' that table go into the HAVING clause. Null becomes "" after trimming. An unknown name, or a
    ''' table not yet loaded, throws ArgumentException, which ends GetMillData in its Catch.
    ''' </summary>
    Private Function CondColumn(ColName As String) As String
        Dim _Name As String = If(ColName, "").Trim
        If _ReportTable Is Nothing OrElse Not _ReportTable.Columns.Contains(_Name) Then
            Throw New ArgumentException("Unknown column: " & _Name)
        End If
        Return _ReportTable.Columns(_Name).ColumnName
    End Function

    ''' <summary>
    ''' Normalises the operator text (null becomes "", then trimmed and upper-cased) and returns it
    ''' only if it is one of Allowed. The match is exact, so Allowed must be written in upper case.
    ''' For example, " or " becomes "OR" and passes the AND/OR/XOR list, while "LIKE" throws
    ''' ArgumentException.
    ''' </summary>
    Private Function CondOperator(OpText As String, ParamArray Allowed() As String) As String
        Dim _Op As String = If(OpText, "").Trim.ToUpper
        If Array.IndexOf(Allowed, _Op) < 0 Then
            Throw New ArgumentException("Unknown operator: " & _Op)
        End If
        Return _Op
    End Function

    ''' <summary>
    ''' Returns a newly filled table, or Nothing after a message box on any failure (bad date text,
    ''' unknown column or operator, database error). WhereCondition filters base columns before
    ''' "group by CHALN_HEADER". WhereConditionExt becomes the HAVING clause, so it can test
    ''' computed aliases such as BAL_QTY and user-chosen report columns.
    ''' </summary>
    Public Function GetMillData(ColPopulate As Boolean) As DataTable
        GetMillData = New DataTable()
        Dim _SQL As String = ""
        ' Dates are parsed from the masked boxes with the current culture and written as
        ' yyyy/MM/dd, a form MySQL reads as a date. By default the range applies to the outgoing
        ' bill date.
        Dim WhereCondition As String = " WHERE (billmaster.`BillDate` BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") + "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") + "') "
        ' Starting with (1=1) lets every later HAVING filter be appended with a leading AND or
        ' joiner, without checking whether it is the first.
        Dim WhereConditionExt As String = " having (1=1) "
        ' Padding bill numbers to 15 characters with zeros makes numeric bill numbers sort by
        ' value within a date: "9" becomes 000000000000009, which sorts before 000000000000010.
        Dim Orderby As String = " order by billmaster.billdate,lpad(billmaster.bill,15,'0');"
        Dim UWhere As String = ""

        ' _Period only reaches the result as the REPPERIOD column, through the @Period parameter.
        Dim _Period As String = mskfrmDt.Text & " to " & mskTodt.Text
        ' _INWWHERE limits which inward bills the INW subquery counts; (1=1) counts them all
        ' whatever their date. _INWREG is the To date as a quoted literal and is the end point for
        ' PENDING_DAYS.
        Dim _INWWHERE As String = " (1=1) "
        Dim _INWREG As String = "'" + Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") + "'"
        ' These stay Nothing unless a text-match condition sets them, and only then is the
        ' matching parameter added to the command.
        Dim _CondValue1 As String = Nothing
        Dim _CondValue2 As String = Nothing
        Try


            ' When checked, the range tests INW.INW_DT, the latest inward date, instead of the
            ' bill date. It is replaced before the filter cases so that they append to it.
            If CHK_RECD_DT.Checked = True Then
                WhereCondition = " where (INW.INW_DT BETWEEN '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") + "' AND '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") + "') "
            End If


            ' Case 0 keeps bills whose balance (sent minus confirmed received) is above zero. The
            ' test goes in HAVING because BAL_QTY is an alias. With CHK_UPD checked, bills whose
            ' UPD is '0' are kept as well.
            Select Case rbFilters.SelectedIndex

                Case 0

                    If CHK_UPD.Checked = True Then
                        WhereConditionExt = WhereConditionExt & "AND (BAL_QTY>0 OR BILLMASTER.UPD='0') "
                    Else
                        WhereConditionExt = WhereConditionExt & "AND (BAL_QTY>0) "
                    End If
                    WhereCondition = WhereCondition & " "
                ' Partly received: some inward quantity and still a positive balance against the
                ' confirmed quantity. For example, 100 sent and 40 confirmed leaves 60, so the
                ' bill is kept.
                Case 1


                    WhereCondition = WhereCondition & " and (ifnull(inw.inw_qty,0)>0) and (btrans.qty-ifnull(inw.inw_conqty,0))>0 "
                ' Completed: received plus shortage covers the sent quantity. For example, 100
                ' sent, 95 received and 5 short gives 0, which matches OUT_STATUS COMPLETED.
                Case 2


                    WhereCondition = WhereCondition & " AND ((btrans.QTY-(IFNULL(INW.INW_QTY,0)+IFNULL(INW.INW_SHRT,0)))<=0) "

                ' Any inward quantity, with INW counting only inward bills of menu type 4102.
                ' UWhere sits just before _INWWHERE inside the subquery, and its trailing "and"
                ' joins the two.
                Case 3

                    WhereCondition = WhereCondition & " AND (IFNULL(INW.INW_QTY,0)<>0) "
                    UWhere = " (BILLMASTER.MenuType=4102) and "
                Case 4
                    'ALL
                Case 5
                    _INWWHERE = " (BILLMASTER.BillDate between '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") + "' and '" & Date.Parse(mskTodt.Text).ToString("yyyy/MM/dd") + "') "
                Case 6
                    WhereCondition = WhereCondition & " AND (length(trim(billmaster.lotno))=0) "

            End Select

            ' INW groups inward btrans lines by OUT_BILL_ID, so each outgoing bill joins at most
            ' one row of sums. Its date, voucher and gate pass come from the latest inward bill
            ' passing _INWWHERE. Values missing from joins become SPACE(1) or 0. The *_HEADER
            ' columns join a name and its ID with "_" so equal names stay distinct. OUT_STATUS
            ' compares the pending quantity (sent minus received minus short) with 0 and with the
            ' sent quantity. For example, 100 sent, 30 received and 0 short gives 70: neither 0
            ' nor 100, so PART.
            _SQL = "SELECT " &
                   "@Period AS REPPERIOD," &
                   "COMPANYMASTER.CoShtName AS CO_SHRT," &
                   "billmaster.`BillDate` AS OUT_DT," & _
                   "billmaster.TrnasID AS BIL_ID, " & _
                   "CAST(CONCAT(billmaster.`Challn`,'_', billmaster.`TrnasID`) AS CHAR) AS CHALN_HEADER," &
                   " CAST(CONCAT(billmaster.`lotno`,'_', billmaster.`AcTrnasID`) AS CHAR) AS LOTNO_HEADER," &
                   "billmaster.Remarks as RMARK," &
                   " CAST(CONCAT(btrans.`DESC1`,'_', btrans.`ITEMCODE`) AS CHAR) AS ITEM_HEADER," &
                   "billmaster.VoucherNo AS OUT_VHNO," &
                   " billmaster.`Challn` AS OUT_CHALAN," &
                   "billmaster.Bill AS OUT_BILL," &
                   "IFNULL(book.AcName,SPACE(1)) AS BOOK," &
                   "CAST(IFNULL(CONCAT(book.`AcName`,'_',book.`TrnasID`),SPACE(1)) AS CHAR) AS BOOK_HEADER," &
                   "IFNULL(accountmaster.`AcName`,SPACE(1)) AS PARTY," &
                   " CAST(IFNULL(CONCAT(accountmaster.`AcName`,'_',accountmaster.`TrnasID`),SPACE(1)) AS CHAR) AS PARTY_HEADER," &
                   " TRIM(IFNULL(CONCAT(accountmaster.`AcFlatNo`,' ',accountmaster.`AcStreetRd`,' ',accountmaster.`AcOthers`,' ',accountmaster.`CityName`),SPACE(1))) AS PARTY_ADD_JOINED," &
                   " IFNULL(accountmaster.`AcFlatNo`,SPACE(1)) AS PARTY_ADD1,IFNULL(accountmaster.`AcStreetRd`,SPACE(1)) AS PARTY_ADD2," &
                   " IFNULL(accountmaster.`AcOthers`,SPACE(1)) AS PARTY_ADD3,IFNULL(accountmaster.`CityName`,SPACE(1)) AS PARTY_CITY," &
                   " TRIM(IFNULL(CONCAT(accountmaster.`AcPhone`,' ',accountmaster.`mobile`),SPACE(1))) AS PARTY_PHONE," &
                   " IFNULL(accountmaster.`AcPAN`,SPACE(1)) AS PARTY_PAN,IFNULL(accountmaster.`AcTAN`,SPACE(1)) AS PARTY_TAN," &
                   " billmaster.`lotno` AS LOTNO," &
                   "btrans.DESC1 AS ITEM," &
                   "btrans.PCS AS OUT_PCS," &
                   "btrans.QTY AS OUT_QTY," &
                   "IFNULL(INW.INW_VHNO,SPACE(1)) AS INW_VHNO," &
                   "IFNULL(INW.INW_GPNO,SPACE(1)) AS INW_GPNO," &
                   " CAST(IFNULL(INW.INW_DT,'1979/05/26') AS DATE) AS IXXXDT," &
                   "CAST(IFNULL(DATE_FORMAT(INW.INW_DT,'%d/%m/%Y'),SPACE(1)) AS CHAR) AS INW_DT," &
                   "IFNULL(INW.INW_PCS,0) AS INW_PCS," &
                   "IFNULL(INW.INW_QTY,0) AS INW_QTY," &
                   "IFNULL(INW.INW_CONPCS,0) AS INW_CONPCS," &
                   " IFNULL(INW.INW_SHRT,0) AS INW_SHRT," &
                   "IFNULL(INW.INW_CONQTY,0) AS INW_CONQTY," &
                   "IFNULL(INW.INW_COLOR,'') AS INW_COLOR," &
                   "(btrans.QTY-IFNULL(INW.INW_CONQTY,0)) as BAL_QTY," &
                   " (btrans.PCS-IFNULL(INW.INW_CONPCS,0)) as BAL_PCS," &
                   "btrans.rate as RATE," &
                   "ROUND((btrans.QTY-(IFNULL(INW.INW_QTY,0)+IFNULL(INW.INW_SHRT,0)))*btrans.rate,2) AS AMOUNT," &
                   "ROUND((IFNULL(INW.INW_SHRT,0)/btrans.QTY*100),3) AS SHRT_PERC," &
                   "ROUND((IFNULL(INW.INW_SHRT,0)/INW.INW_QTY*100),3) AS SHRT_PERCT_NSM," &
                   "CAST(IFNULL(GPURCH.`VoucherNo`,SPACE(1)) AS CHAR) AS GPUR_VHNO," &
                   "CAST(IFNULL(GPURCH.`Bill`,SPACE(1)) AS CHAR) AS GPUR_BILL," &
                   " ifnull(btrans.PARTY,'') AS WEAVER," &
                   "'' AS WEAVER_ADD_JOINED," &
                   " '' AS WEAVER_PHONE," &
                   "CAST(CASE WHEN (btrans.QTY-(IFNULL(INW.INW_QTY,0)+IFNULL(INW.INW_SHRT,0)))<=0 THEN 'COMPLETED' ELSE (CASE WHEN (btrans.QTY-(IFNULL(INW.INW_QTY,0)+IFNULL(INW.INW_SHRT,0)))=btrans.QTY THEN 'FULL PENDING' ELSE 'PART' END) END AS CHAR) AS OUT_STATUS," &
                   " ifnull(dyeingmstr.mname,SPACE(1)) as DYENG_MASTER," &
                   "IFNULL(btrans.PUR_VOUCHER,0) AS GREY_VHNO," &
                   " CAST(IFNULL(CONCAT(dyeingmstr.mname,'_',LPAD(dyeingmstr.TrnasID,5,'0')),SPACE(1)) AS CHAR) AS DYENG_MASTER_HEADER," &
                   "CAST(CONCAT(itemmaster.ITEMNAME,'_',LPAD(itemmaster.TRNASID,10,'0')) AS CHAR) AS MST_ITEM_HEADER," &
                   "itemmaster.ITEMNAME AS MST_ITEM_NAME," &
                   "btrans.amount as OUT_AMOUNT," &
                   " cast(concat(year(billmaster.BillDate),lpad(month(billmaster.BillDate),2,'0')) as signed) as MONTH_HEADER," &
                   "UPPER(CAST(MONTHNAME(billmaster.BillDate) AS CHAR)) AS MONTHS," &
                   "billmaster.checker AS CHECKER_NAME,billmaster.UPD," &
                   " case when billmaster.upd='0' then datediff(now(),billmaster.BillDate) else datediff(billmaster.recd_dt,billmaster.BillDate) end as DAYS," &
                   "cast(case when length(trim(ifnull(INW.INW_DT,space(1))))=0 then datediff(" & _INWREG & ",billmaster.billdate) else datediff(" & _INWREG & ",INW.INW_DT) end as signed) as PENDING_DAYS," &
                   "ifnull(GPBOOK.acname,space(1)) as REF_ACCOUNT," &
                   "btrans.party_ch AS PARTY_CHALLAN," &
                   "btrans.COLORNO,btrans.COLOR," &
                   "ifnull(refac.acname,space(1)) as BILL_REF_ACCOUNT" &
                   " FROM billmaster  " &
                   " LEFT JOIN btrans ON (billmaster.TrnasID = btrans.BILLTRANSID)  " &
                   " LEFT JOIN itemmaster ON (itemmaster.TrnasID=btrans.ITEMCODE)  " &
                   " left join accountmaster book on (billmaster.mnuactransid = book.trnasid)  " &
                   " LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)  " &
                   " LEFT JOIN billmaster GPURCH  ON (btrans.PUR_BILL_ID = GPURCH.TrnasID)  " &
                   " LEFT JOIN accountmaster GPBOOK ON (GPBOOK.TrnasID = GPURCH.mnuactransid)  " &
                   " LEFT JOIN COMPANYMASTER ON (billmaster.CoID = COMPANYMASTER.TrnasID)  " &
                   " left join accountmaster refac on (billmaster.refacid = refac.trnasid)  " &
                   " LEFT JOIN dyeingmstr ON (billmaster.BRKCHLNID = dyeingmstr.TrnasID)  " &
                   " LEFT JOIN (      " &
                   " SELECT            " &
                   " btrans.`OUT_BILL_ID` AS OUT_ID,            " &
                   " SUM(btrans.PCS) AS INW_PCS,            " &
                   " SUM(btrans.QTY) AS INW_QTY,            " &
                   " SUM(btrans.`SHORT`) AS INW_SHRT,            " &
                   " SUM(btrans.`CONPCS`) AS INW_CONPCS,            " &
                   " SUM(btrans.`CONQTY`) AS INW_CONQTY,            " &
                   " btrans.COLOR AS INW_COLOR,            " &
                   " cast((SELECT BILLMASTER.BillDate FROM BILLMASTER WHERE " & _INWWHERE & " and (BILLMASTER.`TrnasID`=btrans.`BILLTRANSID`) ORDER BY BILLMASTER.`BillDate` DESC LIMIT 1) as date) AS INW_DT,            " &
                   " CAST((SELECT BILLMASTER.`VoucherNo` FROM BILLMASTER WHERE " & _INWWHERE & " and (BILLMASTER.`TrnasID`=btrans.`BILLTRANSID`) ORDER BY BILLMASTER.`BillDate` DESC LIMIT 1) AS CHAR) AS INW_VHNO,            " &
                   " CAST((SELECT BILLMASTER.`Bill` FROM BILLMASTER WHERE " & _INWWHERE & " and (BILLMASTER.`TrnasID`=btrans.`BILLTRANSID`) ORDER BY BILLMASTER.`BillDate` DESC LIMIT 1) AS CHAR) AS INW_GPNO            " &
                   " FROM btrans            " &
                   " left join BILLMASTER on (BILLMASTER.TrnasID=btrans.`BILLTRANSID`)            " &
                   " where " & UWhere & " " & _INWWHERE & "           " &
                   " GROUP BY btrans.`OUT_BILL_ID`) INW ON (INW.OUT_ID=billmaster.`TrnasID`) "


            ' 1=-1 is never true, so Fill returns only the columns. No other filter or condition
            ' is built, so neither condition parameter is added.
            If ColPopulate = True Then

                WhereCondition = " WHERE (1=-1) "
            Else
                ' The lookup combos hold comma-separated IDs that go inside IN (...). Each
                ' non-empty one narrows the result with AND. An empty menu choice falls back to
                ' menu types 3200 to 3299.
                If CMB_MENU.EditValue.ToString.Trim.Length > 0 Then
                    WhereCondition = WhereCondition & " AND (billmaster.MenuType IN (" & CMB_MENU.EditValue & ")) "
                Else
                    WhereCondition = WhereCondition & " AND (billmaster.MenuType BETWEEN 3200 AND 3299) "
                End If
                If CMB_BOOK.EditValue.ToString.Trim.Length > 0 Then WhereCondition = WhereCondition & " AND (billmaster.`mnuAcTransID` IN (" & CMB_BOOK.EditValue & ")) "
                If cmbAccounts.EditValue.ToString.Trim.Length > 0 Then WhereCondition = WhereCondition & " AND (billmaster.`AcTrnasID` IN (" & cmbAccounts.EditValue & ")) "
                If cmbCompany.EditValue.ToString.Trim.Length > 0 Then WhereCondition = WhereCondition & " AND (billmaster.CoID IN (" & cmbCompany.EditValue & ")) "

                If CMB_MASTER.EditValue.ToString.Trim.Length > 0 Then WhereCondition = WhereCondition & " AND (billmaster.BRKCHLNID IN (" & CMB_MASTER.EditValue & ")) "

                If CMB_ITEM.Text.Trim.Length > 0 Then WhereCondition = WhereCondition & " AND (btrans.itemcode IN (" & CMB_ITEM.EditValue & ")) "


                ' The first user condition tests a report column in HAVING. Text modes bind
                ' @CondValue1 with % added by mode: Start With "AB" binds "AB%". COMPARE binds the
                ' text as typed, so any % or _ in it still acts as a LIKE wildcard.
                If cmbCondCols1.Text.ToUpper.Trim <> "NONE" Then
                    Dim _CondCol1 As String = CondColumn(cmbCondCols1.Text)

                    Select Case cmbCondType1.Text.ToUpper

                        Case "CONTAINS"
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & " like @CondValue1) "
                            _CondValue1 = "%" & txtCondText1.Text & "%"
                        Case "COMPARE"
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & " like @CondValue1) "
                            _CondValue1 = txtCondText1.Text
                        Case "DATE COMPARE"
                            ' The date is parsed and embedded as a yyyy/MM/dd literal. Text that
                            ' is not a date throws and ends in the Catch.
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & "='" & Date.Parse(txtCondText1.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & " like @CondValue1) "
                            _CondValue1 = txtCondText1.Text & "%"
                        Case "END WITH"
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & " like @CondValue1) "
                            _CondValue1 = "%" & txtCondText1.Text
                        Case Else
                            ' The operator must pass CondOperator. Val reads the leading number of
                            ' the text and gives 0 if there is none, so "12kg" gives 12 and "abc"
                            ' gives 0.
                            WhereConditionExt = WhereConditionExt & " AND (" & _CondCol1 & CondOperator(cmbCondType1.Text, "=", ">", ">=", "<", "<=", "<>") & Val(txtCondText1.Text) & ") "

                    End Select

                End If

                ' The second condition is joined to everything already in HAVING by AND, OR or XOR
                ' from cmbOperator. It is otherwise built exactly like the first, binding
                ' @CondValue2.
                If cmbCondCols2.Text.ToUpper.Trim <> "NONE" Then
                    Dim _CondCol2 As String = CondColumn(cmbCondCols2.Text)
                    Dim _CondJoin As String = CondOperator(cmbOperator.Text, "AND", "OR", "XOR")

                    Select Case cmbCondType2.Text.ToUpper

                        Case "CONTAINS"
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & " like @CondValue2) "
                            _CondValue2 = "%" & txtCondText2.Text & "%"
                        Case "COMPARE"
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & " like @CondValue2) "
                            _CondValue2 = txtCondText2.Text
                        Case "DATE COMPARE"
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & "='" & Date.Parse(txtCondText2.Text).ToString("yyyy/MM/dd") & "') "
                        Case "START WITH"
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & " like @CondValue2) "
                            _CondValue2 = txtCondText2.Text & "%"
                        Case "END WITH"
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & " like @CondValue2) "
                            _CondValue2 = "%" & txtCondText2.Text
                        Case Else
                            WhereConditionExt = WhereConditionExt & " " & _CondJoin & " (" & _CondCol2 & CondOperator(cmbCondType2.Text, "=", ">", ">=", "<", "<=", "<>") & Val(txtCondText2.Text) & ") "

                    End Select

                End If
            End If

            ' The parts are appended in the order MySQL needs: WHERE, GROUP BY, HAVING, ORDER BY.
            ' The GROUP BY on CHALN_HEADER (challan plus bill ID) gives one row per outgoing bill.
            _SQL = _SQL & _
                   WhereCondition & _
                   " group by CHALN_HEADER " & _
                   WhereConditionExt & _
                   Orderby
            ' The command timeout reuses the connection's timeout in seconds. Parameters are added
            ' only for placeholders that were put into the text. Fill opens _CONN if it is closed
            ' and closes it again afterwards.
            Using _DA As New MySql.Data.MySqlClient.MySqlDataAdapter(_SQL, _CONN)
                _DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _DA.SelectCommand.Parameters.AddWithValue("@Period", _Period)
                If _CondValue1 IsNot Nothing Then _DA.SelectCommand.Parameters.AddWithValue("@CondValue1", _CondValue1)
                If _CondValue2 IsNot Nothing Then _DA.SelectCommand.Parameters.AddWithValue("@CondValue2", _CondValue2)
                _DA.Fill(GetMillData)
            End Using
        Catch ex As Exception
            ' Returning Nothing rather than a half-filled table lets callers tell failure apart
            ' from an empty result.
            GetMillData = Nothing
            XtraMessageBox.Show("[GetBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

End Class
