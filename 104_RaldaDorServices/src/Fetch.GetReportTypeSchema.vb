' Builds and runs the SQL for one report type and returns the resulting DataTable, whose columns
' give that report's field layout. The caller's id is first looked up in the repdsg_master table
' of the prefixed defaultsas schema, and a matching rep_tag replaces the id before a Select Case
' picks the query text. Most branches select every column of one table or view, while a few build
' aggregate or joined queries from the optional Quries filter or the sDate/eDate range. The chosen
' query then fills the returned table on the caller's connection, and errors during that fill go
' to Exceptions instead of being thrown.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core

Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Quries is read only by the 4012 branch and sDate/eDate only by the 4025 branch; every other
    ''' branch ignores them. mysqlConn is used for both the tag lookup and the report query, and
    ''' this method neither opens nor closes it.
    ''' </summary>
    Public Function GetReportTypeSchema(pReptypeid As Integer, mysqlConn As MySqlConnection, Optional Quries As String = "", Optional sDate As String = "", Optional eDate As String = "") As DataTable
        ' mysqlDT is the table that gets returned. mysqlDT1 only holds the one-column result of
        ' the rep_tag lookup.
        Dim mysqlDT As New DataTable
        Dim mysqlDT1 As New DataTable
        ' The prefix is placed in front of "defaultsas" wherever that schema is named, both in
        ' this lookup and in the user joins of the 4002 and 4025 queries.
        Dim DBPrefix As String = GetDBPrefix
        Dim Qur As String = ""
        ' Reads the rep_tag of the repdsg_master row whose trnasId equals the id passed in.
        Qur = " select rep_tag from " & DBPrefix & "defaultsas.repdsg_master where trnasId = " & pReptypeid.ToString() & ";"
        ' The adapter opens and closes the connection itself when it finds it closed. Disposing it
        ' at the end of the Using block leaves mysqlConn usable for the report query below.
        Using mySqlCmd As New MySqlDataAdapter(Qur, mysqlConn)
            mySqlCmd.Fill(mysqlDT1)
        End Using
        ' When a row is found, its first column replaces pReptypeid, so the Select Case dispatches
        ' on the tag rather than on the caller's id. For example, a row whose rep_tag is 4011
        ' selects the VATRegister branch. With no row, the id itself is matched against the cases.
        ' This lookup and the CInt conversion run before the Try block, so a failure here reaches
        ' the caller.
        If (mysqlDT1.Rows.Count > 0) Then
            pReptypeid = CInt(mysqlDT1.Rows(0)(0))
        End If
        ' Each branch sets Qur, and most also set mysqlDT.TableName to the object being queried.
        ' The 4002, 4012, 4018 and 4025 branches leave the table with its default name.
        Select Case pReptypeid
            Case 4002 ' /* Rpt_Accounts */
                ' Joins garretra to its referenced account, company, group account, optional
                ' broker, optional user and the account's city and state. REFAddress concatenates
                ' flat number, street, city and state name with spaces between them. All filter
                ' values are literals in the string, and none come from the parameters.
                Qur = "SELECT accountmaster.AcName AS RefAcName,companymaster.CoName,companymaster.CoShtName, companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName,BrokerAcMastr.AcName AS BrokerName, " & DBPrefix & "defaultsas.usermster.uname AS UnserName, garretra.TrnasID, garretra.VoucherNo, garretra.Bill, garretra.Tallied,garretra.PartyStatus, garretra.RefAcTrnasID, garretra.DrAmount, garretra.CrAmount, garretra.MenuType, garretra.AcDate, garretra.PayDays, garretra.ChequeNo,garretra.ChequeDate,garretra.RecType, garretra.TotalPcs, garretra.TotalQty, garretra.LessQty, garretra.Remarks, garretra.Slips, garretra.PostingDate, garretra.ClearingDate, garretra.EPTID, garretra.AcYear, CONCAT(accountmaster.AcFlatNo, ' ', accountmaster.AcStreetRd, ' ', citymaster.CityName, ' ', statemaster.StName) AS REFAddress FROM garretra INNER JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) INNER JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) INNER JOIN accountmaster GroupAcMatr ON (garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster BrokerAcMastr ON (garretra.bcd = BrokerAcMastr.TrnasID) LEFT OUTER JOIN " & DBPrefix & "defaultsas.usermster ON (garretra.UserID = " & DBPrefix & "defaultsas.usermster.uid) LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) WHERE garretra.AcTrnasID = 0 AND garretra.AcDate BETWEEN '2008-04-01' AND '2009-03-31' AND garretra.CompanyID = 0 ORDER BY garretra.AcDate"
            Case 4003 'Rpt_DayBook
                ' Rows whose MENU_TYPE is NULL are also dropped here, because NULL <> 'OP' does
                ' not evaluate to true. The 4013 branch handles this differently.
                Qur = "select * from Register where  MENU_TYPE <> 'OP';"
                mysqlDT.TableName = "Register"
            Case 4011 'Rpt_VATRegister
                ' The condition 1=1 is always true, so the whole view comes back. The same pattern
                ' is used by the later view branches.
                Qur = "select * from VATRegister where 1=1"
                mysqlDT.TableName = "VATRegister"
            Case 4012 '/* Rpt_Register_Summary */
                ' Totals each month column per group and account. Each month's percentage is that
                ' month's sum divided by the twelve-month total, times 100. For example, AprlAmt
                ' 25 with a Total of 100 gives AprlPerc 25. A zero Total makes MySQL return NULL
                ' for the percentages. IIf inserts " where " only when Quries is non-empty, and
                ' Quries is spliced in unchanged, so it must be a bare SQL condition without the
                ' WHERE keyword.
                Qur = " select     `monthlyamtrpt1`.`@AG_REFNAME` AS `@AG_REFNAME`,    `monthlyamtrpt1`.`AG_Code` AS `AG_CODE`,    `monthlyamtrpt1`.`@AC_NAME` AS `@AC_NAME`,     `monthlyamtrpt1`.`AC_CODE` AS `AC_CODE`,      sum(`monthlyamtrpt1`.`AprlAmt`) AS `AprlAmt`,     ((sum(`monthlyamtrpt1`.`AprlAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `AprlPerc`,      sum(`monthlyamtrpt1`.`MayAmt`) AS `MayAmt`,      ((sum(`monthlyamtrpt1`.`MayAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `MayPerc`,      sum(`monthlyamtrpt1`.`JunAmt`) AS `JunAmt`,      ((sum(`monthlyamtrpt1`.`JunAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `JunPerc`,      sum(`monthlyamtrpt1`.`JulAmt`) AS `JulAmt`,      ((sum(`monthlyamtrpt1`.`JulAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `JulPerc`,      sum(`monthlyamtrpt1`.`AugAmt`) AS `AugAmt`,      ((sum(`monthlyamtrpt1`.`AugAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `AugPerc`,      sum(`monthlyamtrpt1`.`SepAmt`) AS `SepAmt`,      ((sum(`monthlyamtrpt1`.`SepAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `SepPerc`,      sum(`monthlyamtrpt1`.`OctAmt`) AS `OctAmt`,      ((sum(`monthlyamtrpt1`.`OctAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `OctPerc`,      sum(`monthlyamtrpt1`.`NovAmt`) AS `NovAmt`,      ((sum(`monthlyamtrpt1`.`NovAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `NovPerc`,      sum(`monthlyamtrpt1`.`DecAmt`) AS `DecAmt`,      ((sum(`monthlyamtrpt1`.`DecAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `DecPerc`,      sum(`monthlyamtrpt1`.`JanAmt`) AS `JanAmt`,      ((sum(`monthlyamtrpt1`.`JanAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `JanPerc`,      sum(`monthlyamtrpt1`.`FebAmt`) AS `FebAmt`,      ((sum(`monthlyamtrpt1`.`FebAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `FebPerc`,      sum(`monthlyamtrpt1`.`MarAmt`) AS `MarAmt`,      ((sum(`monthlyamtrpt1`.`MarAmt`) / (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`))) * 100) AS `MarPerc`,      (((((((((((sum(`monthlyamtrpt1`.`AprlAmt`) + sum(`monthlyamtrpt1`.`MayAmt`)) + sum(`monthlyamtrpt1`.`JunAmt`)) + sum(`monthlyamtrpt1`.`JulAmt`)) + sum(`monthlyamtrpt1`.`AugAmt`)) + sum(`monthlyamtrpt1`.`SepAmt`)) + sum(`monthlyamtrpt1`.`OctAmt`)) + sum(`monthlyamtrpt1`.`NovAmt`)) + sum(`monthlyamtrpt1`.`DecAmt`)) + sum(`monthlyamtrpt1`.`JanAmt`)) + sum(`monthlyamtrpt1`.`FebAmt`)) + sum(`monthlyamtrpt1`.`MarAmt`)) AS `Total`   from     `monthlyamtrpt1` " & IIf(Quries <> "", "  where ", "") & Quries & "  group by " & "    `monthlyamtrpt1`.`@AG_REFNAME`,`monthlyamtrpt1`.`AG_Code`,`monthlyamtrpt1`.`@AC_NAME`,`monthlyamtrpt1`.`AC_CODE` " & "  order by " & "    `monthlyamtrpt1`.`@AG_REFNAME`,`monthlyamtrpt1`.`@AC_NAME`"
            Case 4013 'Rpt_AgencyDayBook
                ' ifnull turns a NULL MENU_TYPE into '' first, so those rows pass the <> 'OP' test
                ' and are kept.
                Qur = "select * from AgencyRegister where  ifnull(MENU_TYPE,'') <> 'OP';"
                mysqlDT.TableName = "AgencyRegister"
            Case 4004 'Rpt_PendingList
                Qur = "select * from pendinglist where 1 = 1 "
                mysqlDT.TableName = "pendinglist"
            Case 4015 'Rpt_GreyPurDetail
                Qur = "select * from GreyPurView ;"
                mysqlDT.TableName = "GreyPurView"
            Case 4016 'Rpt_MillOutwardDetail
                Qur = "select * from MillOutwardDetailView ;"
                mysqlDT.TableName = "MillOutwardDetailView"
            Case 4017 'Rpt_MillInwardDetail
                Qur = "select * from MillInwardDetailView ;"
                mysqlDT.TableName = "MillInwardDetailView"

            Case 4018 'Rpt_AccountStage
                ' Subquery a sums pieces and meters from takatrans linked by pur_billid. Subquery
                ' b sums those linked by out_billid (out_pcs/Out_Mtrs). Subquery c sums those
                ' linked by in_billid (conpcs/conqty). All three are grouped by group, account and
                ' item. b is matched to a by it_code only, and c is matched to b by it_code.
                ' IFNULL turns a missing b or c row into zeros. For example, GreyTaka 10,
                ' MillSentTaka 6 and MillRecTaka 4 give Bal_GreyTaka 4 and Bal_MillTaka 2. "order
                ' by 1" sorts on the first selected column, a.@AG_REFNAME.
                Qur = " select a.`@AG_REFNAME`, a.AG_CODE, a.`@AC_NAME`, a.AC_CODE, b.`@AG_REFNAME` as MillName, b.AG_CODE, b.`@AC_NAME` MillBook, b.AC_CODE, a.`@IT_ITEMNAME`, " & _
         "         a.it_code, IFNULL(a.GreyTaka,0) GreyTaka, IFNULL(a.GreyMtrs,0) GreyMtrs, " & _
         "          IFNULL(b.MillSentTaka, 0) MillSentTaka, IFNULL(b.MillSentMtrs, 0) MillSentMtrs, " & _
         " IFNULL(c.MillRecTaka,0) MillRecTaka, " & _
         "         IFNULL(c.MillRecMtrs, 0) MillRecMtrs, IFNULL(a.GreyTaka,0) - IFNULL(b.MillSentTaka,0) Bal_GreyTaka, " & _
         "         IFNULL(a.GreyMtrs,0) - IFNULL(b.MillSentMtrs,0) Bal_GreyMtrs, " & _
         "         IFNULL(b.MillSentTaka,0) - IFNULL(c.MillRecTaka,0) Bal_MillTaka, IFNULL(b.MillSentMtrs,0) - IFNULL(c.MillRecMtrs,0) Bal_MillMtrs   from ( " & _
         "  select billtrans_view.`@AG_REFNAME`, " & _
         "    billtrans_view.AG_CODE, " & _
         "     billtrans_view.`@AC_NAME`, " & _
         "    billtrans_view.AC_CODE, " & _
         "    billtrans_view.`@IT_ITEMNAME`, " & _
         "    billtrans_view.it_code, " & _
         "  sum(ifnull(`takatrans`.`Pcs`,0)) as GreyTaka, " & _
         "  sum(ifnull(`takatrans`.`Mtrs`,0)) as GreyMtrs from billtrans_view " & _
         "  left join `takatrans` on `takatrans`.`pur_billid`  = `billtrans_view`.`TRANS_ID` and `takatrans`.`itemcode`  = `billtrans_view`.`it_code` " & _
         "  where `takatrans`.pcs <> 0 and `takatrans`.mtrs <> 0 " & _
         "  group by billtrans_view.`@AG_REFNAME`, billtrans_view.AG_CODE, billtrans_view.`@AC_NAME`, billtrans_view.AC_CODE, billtrans_view.`@IT_ITEMNAME`, " & _
         "        billtrans_view.it_code " & _
         "  ) a " & _
         "  left join ( " & _
         "            select billtrans_view.`@AG_REFNAME`, " & _
         "            billtrans_view.AG_CODE, " & _
         "            billtrans_view.`@AC_NAME`, " & _
         "            billtrans_view.AC_CODE, " & _
         "            billtrans_view.`@IT_ITEMNAME`, " & _
         "            billtrans_view.it_code, " & _
         "  sum(ifnull(`takatrans`.`out_pcs`,0)) as MillSentTaka, " & _
         "            sum(ifnull(`takatrans`.`Out_Mtrs`,0)) as MillSentMtrs from billtrans_view " & _
         "            left join `takatrans` on `takatrans`.`out_billid`  = `billtrans_view`.`TRANS_ID` and `takatrans`.`itemcode`  = `billtrans_view`.`it_code` " & _
         "            where `takatrans`.out_pcs <> 0 and `takatrans`.out_mtrs <> 0 " & _
         "            group by billtrans_view.`@AG_REFNAME`, billtrans_view.AG_CODE, billtrans_view.`@AC_NAME`, billtrans_view.AC_CODE, billtrans_view.`@IT_ITEMNAME`, " & _
         "            billtrans_view.it_code " & _
         "            ) b on " & _
         "                      b.it_code = a.it_code " & _
         "  left join ( " & _
         "       select billtrans_view.`@AG_REFNAME`, " & _
         "              billtrans_view.AG_CODE, " & _
         "             billtrans_view.`@AC_NAME`, " & _
         "              billtrans_view.AC_CODE, " & _
         "              billtrans_view.`@IT_ITEMNAME`, " & _
         "              billtrans_view.it_code, " & _
         "  ifnull(sum(`takatrans`.`conpcs`),0) as MillRecTaka, " & _
         "             ifnull(sum(`takatrans`.`conqty`),0) as MillRecMtrs, sum(`takatrans`.`short`) as MillRecShortMtrs from billtrans_view " & _
         "              left join `takatrans` on `takatrans`.`in_billid`  = `billtrans_view`.`TRANS_ID` and `takatrans`.`itemcode`  = `billtrans_view`.`it_code` " & _
         "              where `takatrans`.conpcs <> 0 and `takatrans`.conqty <> 0 " & _
         "              group by billtrans_view.`@AG_REFNAME`, billtrans_view.AG_CODE, billtrans_view.`@AC_NAME`, billtrans_view.AC_CODE, billtrans_view.`@IT_ITEMNAME`, " & _
         "              billtrans_view.it_code " & _
         "               ) c on " & _
         "              c.it_code = b.it_code " & _
         " order by 1;"

            Case 4019 'Rpt_Challan
                ' Each remaining view branch uses a plain select and names the table after the
                ' view. A caller can then find the result by that TableName.
                Qur = "select * from ChallanTrans_View ;"
                mysqlDT.TableName = "ChallanTrans_View"

            Case 4020 'Rpt_MillTaka
                ' WHERE 1=1 is always true, so every MILLTAKA_VIEW row is returned.
                Qur = "SELECT * FROM MILLTAKA_VIEW WHERE 1=1;"
                mysqlDT.TableName = "MILLTAKA_VIEW"
            Case 4021 'Rpt_AccountMaster
                Qur = " select * from Accountmaster_view where 1 = 1 "
                mysqlDT.TableName = "Accountmaster_view"
            Case 4022 'Rpt_DailyPayment
                Qur = " select * from dailypayment_view where 1 = 1 "
                mysqlDT.TableName = "dailypayment_view"
            Case 4023 '  Rpt_Agency_PendingList
                Qur = " select * from agencypendinglist where 1 = 1 "
                mysqlDT.TableName = "agencypendinglist"
            Case 4024 ' /* Rpt_BillTrans */
                Qur = " select * from billtrans_view where 1 = 1 "
                mysqlDT.TableName = "billtrans_view"
            Case 4025 '   /* Rpt_Statement_Of_Accounts */
                ' The 4025 query is two SELECTs joined by UNION ALL, and both produce the same
                ' column list in the same order. The first part emits one summed row per account
                ' grouping, with placeholder constants in the per-transaction columns. garretra's
                ' DrAmount sum is exposed as CrAmount and its CrAmount sum as DrAmount, and
                ' balance is the CrAmount sum minus the DrAmount sum cast to DECIMAL.
                Qur = " select concat( accountmaster.AcName, ' ( ', `accountmaster`.`AcFlatNo`,`accountmaster`.`AcStreetRd`,`citymaster`.`CityName`,')')  AS `@AC_RefAcName`, " & _
                      " accountmaster.`TrnasID` as AC_Code, companymaster.CoName `@CO_CompanyName`, companymaster.CoShtName, companymaster.TrnasID AS CO_Code, companymaster.CoAYear AS CoAcYear, GroupAcMatr.AcName AS `@GR_GrpAcName`," & _
                      " GroupAcMatr.`TrnasID` as GR_Code," & _
                      " BrokerAcMastr.AcName AS `@BR_BrokerName`," & _
                      " BrokerAcMastr.`TrnasID` as BR_Code, " & _
                      DBPrefix & "defaultsas.usermster.uname AS UnserName, 0 TrnasID, 0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus, garretra.RefAcTrnasID, sum(garretra.DrAmount) CrAmount, " & _
                      " sum(garretra.CrAmount) DrAmount, CAST( sum(garretra.CrAmount) - sum(garretra.DrAmount) AS DECIMAL) balance,0 MenuType,garretra.AcDate AcDate,0 PayDays,'' ChequeNo, " & _
                      "'1982-12-06' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remarks,0 Slips,'1982-12-06' PostingDate, '1982-12-06' ClearingDate, 0 EPTID,'' AcYear "
                ' The group account is joined on garretra.AcTrnasID here. All joins are outer
                ' joins, so a garretra row missing any master record still appears, with NULL
                ' names.
                Qur = Qur & " FROM garretra " & _
                     " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                     " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
                     " LEFT OUTER JOIN accountmaster GroupAcMatr ON (garretra.`AcTrnasID` = GroupAcMatr.TrnasID) " & _
                     " LEFT OUTER JOIN accountmaster BrokerAcMastr ON (garretra.bcd = BrokerAcMastr.TrnasID) " & _
                     " LEFT OUTER JOIN " & DBPrefix & "defaultsas.usermster ON (garretra.UserID = " & DBPrefix & "defaultsas.usermster.uid) " & _
                     " LEFT OUTER JOIN citymaster ON ( " & _
                    "`accountmaster`" & ".`CityCode` = `citymaster`.`TrnasID`) where "

                ' With a start date the first part keeps only rows whose BILLID is -100. Without
                ' one, 1 = -1 is false and the first part returns no rows.
                If (sDate <> "") Then
                    Qur = Qur & " garretra.BILLID = -100 "
                Else
                    Qur = Qur & "1 = -1"
                End If
                ' The second part repeats the first part's column list per transaction. It adds a
                ' self-join alias a covering every row of the same RefAcTrnasID whose TrnasID is
                ' less than or equal to the current one. Summing a's amounts therefore gives a
                ' running balance in TrnasID order. For example, TrnasID 5 with CrAmount 100 and
                ' TrnasID 8 with DrAmount 30 on one account give balances 100 and 70. Alias a has
                ' no date or BILLID filter, so the balance includes every earlier row of the
                ' account.
                Qur = Qur & " group by accountmaster.AcName, accountmaster.`TrnasID`, companymaster.CoName, companymaster.CoShtName,companymaster.TrnasID ,companymaster.CoAYear ,GroupAcMatr.AcName, GroupAcMatr.`TrnasID`,BrokerAcMastr.AcName,BrokerAcMastr.`TrnasID`," & DBPrefix & "defaultsas.usermster.uname " & _
                            " union all  SELECT concat( accountmaster.AcName, ' ( ', `accountmaster`.`AcFlatNo`,`accountmaster`.`AcStreetRd`,`citymaster`.`CityName`,')') AS `@AC_RefAcName`, " & _
                              "accountmaster.`TrnasID` as AC_Code, companymaster.CoName `@CO_CompanyName`, companymaster.CoShtName,companymaster.TrnasID AS CO_Code, companymaster.CoAYear AS CoAcYear, " & _
                              "GroupAcMatr.AcName AS `@GR_GrpAcName`,  GroupAcMatr.`TrnasID` as GR_Code, " & _
                              "BrokerAcMastr.AcName AS `@BR_BrokerName`,BrokerAcMastr.`TrnasID` as BR_Code, " & DBPrefix & "defaultsas.usermster.uname AS UnserName,garretra.TrnasID,garretra.VoucherNo, " & _
                               "garretra.Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount CrAmount,garretra.CrAmount DrAmount, " & _
                               "CAST( sum(a.CrAmount) - sum(a.DrAmount) AS DECIMAL)  balance, garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo, garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate," & _
                               "garretra.ClearingDate,  garretra.EPTID, garretra.AcYear  FROM garretra  LEFT JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID)" & _
                               " LEFT JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON (garretra.`AcTrnasID` = GroupAcMatr.TrnasID)" & _
                               " LEFT OUTER JOIN accountmaster BrokerAcMastr ON (garretra.bcd = BrokerAcMastr.TrnasID) LEFT OUTER JOIN " & DBPrefix & "defaultsas.usermster ON (garretra.UserID = " & DBPrefix & "defaultsas.usermster.uid)" & _
                     " LEFT OUTER JOIN citymaster ON ( " & _
                    "`accountmaster`" & ".`CityCode` = `citymaster`.`TrnasID`)" & _
                    " LEFT OUTER JOIN garretra  a on a.`TrnasID` <= garretra.`TrnasID` and a.RefAcTrnasID = garretra.RefAcTrnasID where "
                ' CDate parses sDate and eDate under the current culture, and the result is
                ' reformatted as yyyy-MM-dd for MySQL. eDate is converted only when sDate is
                ' non-empty. This code runs before the Try block, so an unparsable date raises to
                ' the caller.
                If (sDate <> "") Then
                    Qur = Qur & " garretra.AcDate between   '" & CDate(sDate).ToString("yyyy-MM-dd") & "' and '" & CDate(eDate).ToString("yyyy-MM-dd") & "' "
                    ' Excluding BILLID -100 here keeps each row in only one of the two parts,
                    ' because the first part takes exactly those rows.
                    Qur = Qur & "AND garretra.BILLID <> -100 "
                Else
                    ' As in the first part, an empty sDate makes the whole second part return
                    ' nothing. The 4025 query then yields columns but no rows.
                    Qur = Qur & "1 = -1"
                End If
                ' Grouping on every non-aggregated garretra column gives one output row per
                ' transaction. The SUM over alias a then collapses only the self-join matches into
                ' the running balance.
                Qur = Qur & " group by concat( accountmaster.AcName, ' ( ', `accountmaster`.`AcFlatNo`,`accountmaster`.`AcStreetRd`,  `citymaster`.`CityName`,')'), " & _
                                        "accountmaster.`TrnasID`, companymaster.CoName , companymaster.CoShtName,companymaster.TrnasID , companymaster.CoAYear," & _
                                        "GroupAcMatr.AcName , " & _
                                        " GroupAcMatr.`TrnasID` ,  " & _
                                        "BrokerAcMastr.AcName,BrokerAcMastr.`TrnasID`, " & DBPrefix & "defaultsas.usermster.uname,garretra.TrnasID,garretra.VoucherNo, garretra.Bill,garretra.Tallied,garretra.PartyStatus, " & _
                     "garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount, garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate, garretra.ClearingDate, garretra.EPTID, garretra.AcYear "
                ' This ORDER BY applies to the whole union. Positions 1, 22 and 13 are
                ' @AC_RefAcName, AcDate and VoucherNo, so the summary and detail rows of one
                ' account sort together by date and then voucher.
                Qur = Qur & " ORDER BY 1,22,13;"


            Case 4026  'Rpt_TDSRegister
                ' TDS register view, returned unfiltered and named after the view.
                Qur = " select * from tdsregister_view where 1 = 1 "
                mysqlDT.TableName = "tdsregister_view"

            Case 4027  'Rpt_MillTakaSummary
                Qur = " select * from summilltaka_view where 1 = 1 "
                mysqlDT.TableName = "summilltaka_view"

            Case 4028  'Rpt_FinishStock
                Qur = " select * from finishstk_view where 1 = 1 "
                mysqlDT.TableName = "finishstk_view"

            Case 4029  'Rpt_GreyStock
                Qur = " select * from greystock_view where 1 = 1 "
                mysqlDT.TableName = "greystock_view"

            Case 4030  'Rpt_ProcessingAgingAnal
                ' The view name is used as written, both in the query and as the TableName.
                Qur = " select * from agening_view where 1 = 1 "
                mysqlDT.TableName = "agening_view"

            Case 4031  'Rpt_Cash
                Qur = " select * from cash_view where 1 = 1 "
                mysqlDT.TableName = "cash_view"

            Case 4032  'Rpt_TRail
                Qur = " select * from trail_view where 1 = 1 "
                mysqlDT.TableName = "trail_view"

            Case 4033  'Rpt_JobWork_Challan
                Qur = " select * from jobwork_view where 1 = 1 "
                mysqlDT.TableName = "jobwork_view"

            Case 4034  'Rpt_AGEING ANAL
                Qur = " select * from accountanaylsis_view where 1 = 1 "
                mysqlDT.TableName = "accountanaylsis_view"

            Case 4035  'Total Challan
                ' The comment says Total Challan but the query reads totalpayment_view. The
                ' TableName follows the queried view.
                Qur = " select * from totalpayment_view where 1 = 1 "
                mysqlDT.TableName = "totalpayment_view"

            Case 4036  'Dealing
                Qur = " select * from dealing_view where 1 = 1 "
                mysqlDT.TableName = "dealing_view"
            Case 4037  'Rpt_PendingList
                Qur = " select * from NewPendinglist_view where 1 = 1 "
                mysqlDT.TableName = "NewPendinglist_view"

            Case 4038  'Transporter_view
                Qur = " select * from Transporter_view where 1 = 1 "
                ' The TableName assigned here is kept as written and differs from the queried
                ' view's name.
                mysqlDT.TableName = "NewPendinglist_view"

            Case 4039  'Team_view
                Qur = " select * from Team_view where 1 = 1 "
                mysqlDT.TableName = "Team_view"

            Case 4040  'Rpt_Agency_PendingList
                ' Unlike 4023, which reads agencypendinglist, this branch reads
                ' agencypendinglist_view.
                Qur = " select * from agencypendinglist_view where 1 = 1 "
                mysqlDT.TableName = "agencypendinglist_view"
        End Select

        Try
            ' Fill runs only when some query text is present.
            If (Qur.Trim.Length) > 0 Then
                Using mySqlCmd As New MySqlDataAdapter(Qur, mysqlConn)
                    ' ConnectionTimeout and CommandTimeout are both in seconds, so the report
                    ' query gets the same limit as the connection string's connect timeout.
                    mySqlCmd.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                    ' Fill adds columns from the result's schema even when no rows come back. The
                    ' 1 = -1 cases in 4025 therefore still return the full column layout.
                    mySqlCmd.Fill(mysqlDT)
                End Using
            End If
        Catch ex As Exception
            ' The exception message and this method's name are passed to Exceptions, and execution
            ' continues to the Return. The caller gets no exception and receives whatever mysqlDT
            ' holds at that point.
            Exceptions(ex.Message, "GetReportTypeSchema")
        Finally
        End Try


        ' The same DataTable instance is returned on success and after a caught failure, so the
        ' caller cannot tell them apart by the return value alone.
        Return mysqlDT
    End Function

End Class
