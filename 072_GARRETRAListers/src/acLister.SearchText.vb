' Builds the account search for the lister form and shows the result in flxLister. SearchText
' first settles which companies are searched, using _COMNFUNC and GetGroupCompanyIds. It then
' turns the RB_FILTER option and the CHK_SRC_CONTAIN box into a text condition, and picks one of
' the per-type queries from _AccountTypes. The queries read accountmaster with its group, broker,
' haste, state and transporter rows joined in. The result is bound between BeginUpdate and
' EndUpdate, and SetGrdCols lays out the columns before the grid repaints. Errors end in a message
' box instead of reaching the caller.
Imports System.Drawing
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.CommonClass
Imports GARRETRA.Common.Connection_String
Imports GARRETRA.Common.LogFile
Imports GARRETRA.Core.Config
Imports GARRETRA.Core.Config.FundamentalConfig
Imports GARRETRA.Validator.Interface.IValidator
Imports GARRETRA.Common.ModProperties
Imports GARRETRA.Common.ApplicationException
Partial Public Class acLister
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions"
    ''' <summary>
    ''' Rebuilds the account list from txtSearch, the RB_FILTER option, CHK_SRC_CONTAIN and
    ''' _AccountTypes. The list is limited to the company group and leaves out _skipacid. The result
    ''' is bound to flxLister, and the count message and Select button are updated.
    ''' </summary>
    Private Overloads Function SearchText() As Integer
        ' retval is set only to 0 in this method, on the success path and in the Catch, so callers
        ' cannot tell from it how the search went. The outcome shows instead through the grid
        ' rows, lblMessage and the BTN_SELECT enabled state.
        Dim retval As Integer = 0
        ' The adapter fills dst once, and its first table becomes the grid's DataSource. The
        ' Finally block disposes dst after binding, on the normal and the error paths alike.
        Dim dst As New DataSet()
        ' strSQL stays empty unless one of the _AccountTypes cases below assigns it. BUFCANB_NO
        ' has an empty case, and any value not listed has no case at all, so for those the adapter
        ' is given empty command text.
        Dim strSQL As String = ""
        ' WHERE holds only the search text condition. Every value it can take starts with " and ",
        ' so it can be added after the company, skip and type conditions. It is written only when
        ' RB_FILTER.SelectedIndex is between -1 and 2; in every other case it stays empty and no
        ' text filter applies.
        Dim WHERE As String = ""

        ' This value is used as it stands when _COMNFUNC is Nothing, which limits the list to the
        ' current company alone.
        Dim CompanyIDs As String = _COMPANYID

        ' The company lookup, query assembly, database call and binding all share this one Try. A
        ' failure in any of them reaches the same message box, and none of them is passed to the
        ' caller.
        Try

            ' GetAppWorkZone is called only when _COMNFUNC exists. If GetGroupCompanyIds returned
            ' Nothing, CompanyIDs.Trim inside the query IIf would throw, and the search would end
            ' in the Catch with no rows bound.
            If Not IsNothing(_COMNFUNC) Then
                ' In the routed company context CompanyIDs becomes empty. The IIf in each query
                ' then drops the companyid condition, and accounts of every company are listed.
                If _COMNFUNC.GetAppWorkZone = AppWorkZone.ENTER_ROUTED_COMPANY_CONTEXT Then
                    ' Only the company scope widens here. The skip condition on _skipacid and the
                    ' account type condition of the chosen case still apply, so the routed context
                    ' lists matching accounts of every company but no more.
                    CompanyIDs = ""
                Else
                    ' The returned string is placed unchanged inside "companyid in (...)", so it
                    ' must already be a comma separated SQL list. An empty result also removes the
                    ' company condition.
                    CompanyIDs = GetGroupCompanyIds(_COMPANYID, _CONN)
                End If
            End If

            ' Any SelectedIndex outside -1 to 2 leaves WHERE empty, so every account allowed by
            ' the type and company conditions is listed.
            Select Case RB_FILTER.SelectedIndex
                ' -1 is the SelectedIndex that means no option of RB_FILTER is chosen. It is the
                ' only case whose pattern does not depend on the check box.
                Case -1
                    ' With no filter option selected, the search falls back to a name prefix match
                    ' and ignores CHK_SRC_CONTAIN. Matching runs against the displayed "name
                    ' [code]" text. For "ABC TRADERS [A12]", the prefix "ABC" matches, but "A12"
                    ' only matches in contains mode.
                    WHERE = " and (CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') LIKE CONCAT(@search,'%'))"
                ' Option 0 tests the same "name [code]" text that the party column returns, so
                ' what the user reads in that column is what the pattern is matched against.
                Case 0
                    ' The check box decides only whether a second '%' is placed in front of
                    ' @search. The column being searched stays the same either way.
                    If CHK_SRC_CONTAIN.Checked Then
                        ' Contains mode puts '%' on both sides. Typing TRADERS gives '%TRADERS%',
                        ' which matches "ABC TRADERS [A12]" even though the name does not start
                        ' with it.
                        WHERE = " and (CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') LIKE CONCAT('%',@search,'%'))"
                    Else
                        ' Prefix mode gives 'TRADERS%', so "ABC TRADERS [A12]" is left out, while
                        ' "TRADERS UNION [T01]" is listed.
                        WHERE = " and (CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') LIKE CONCAT(@search,'%'))"
                    End If
                ' Option 1 searches the account's own CITYNAME. It does not search the broker's
                ' city that appears in p_brok_city.
                Case 1
                    ' As in option 0, the box only adds or drops the leading '%' on the city
                    ' pattern.
                    If CHK_SRC_CONTAIN.Checked Then
                        ' A NULL CITYNAME never satisfies LIKE, so accounts without a city drop
                        ' out of a city search. This holds even when the search box is empty and
                        ' the pattern is just '%%'.
                        WHERE = " and (accountmaster.CITYNAME LIKE CONCAT('%',@search,'%'))"
                    Else
                        ' In prefix form, typing SUR becomes 'SUR%'. That matches a city starting
                        ' with those letters, but not one where they appear later in the name.
                        WHERE = " and (accountmaster.CITYNAME LIKE CONCAT(@search,'%'))"
                    End If
                ' Option 2 matches against a string built at query time from three address columns
                ' of the account itself, with a single space between them.
                Case 2
                    ' The box is read the same way here as in the name and city options, so
                    ' switching options keeps the user's choice of prefix or contains.
                    If CHK_SRC_CONTAIN.Checked Then
                        ' Address search joins only the flat number, street and other parts, so
                        ' city and state are not searched even though p_add shows them. MySQL
                        ' CONCAT returns NULL when any argument is NULL, so an account with any of
                        ' these three parts NULL never matches in either mode.
                        WHERE = " and (concat(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers) like CONCAT('%',@search,'%'))"
                    Else
                        ' In prefix mode the text must match from the flat number onward, because
                        ' that part comes first in the joined string. For flat 12, street MG ROAD
                        ' and other NEAR PARK, the searched text is "12 MG ROAD NEAR PARK". "12
                        ' MG" matches it, but "MG ROAD" needs contains mode.
                        WHERE = " and (concat(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers) like CONCAT(@search,'%'))"
                    End If
            End Select

            ' Every case shares one column list and one set of joins, and they differ only in the
            ' account type condition. SALESPARTY and TRANSPORTER also return a plain locked column
            ' next to p_locked. SetGrdCols runs on whichever result was bound, so an alias that is
            ' added, renamed or dropped has to change in every case.
            Select Case _AccountTypes
                ' The aliases in the select lists, such as party, p_id, p_add, p_broker and
                ' p_locked, become the column names of the bound table. The party alias is also
                ' the sort key of order by, so rows are listed by displayed name and then code.
                Case ACCOUNTTYPES.ALL
                    ' No account type condition applies here. The skip condition is added only
                    ' when _skipacid is non-zero. The other cases always add it, and with 0 they
                    ' produce "trnasid<>0". acgrp and broker are self joins on accountmaster. The
                    ' left joins keep accounts that have no group, broker, haste, state or
                    ' transporter. Missing joined text becomes a single space through ifnull, and
                    ' missing ids become 0. For example, an account without a broker gets p_broker
                    ' " " and p_brok_id 0. The ifnull on stname keeps a missing state from nulling
                    ' p_add, but a NULL flat, street, other or city part of the account itself
                    ' still makes p_add NULL.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                            " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                            " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                            "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                            "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                            "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                            "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                            "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                            "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id,accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                            "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                            "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                            " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & IIf(_skipacid = 0, "", " and (accountmaster.trnasid<>" & _skipacid & ") ") & WHERE & " order by party;"
                ' SALESPARTY and Customer run this same text, so both get the extra plain locked
                ' column after stin. The type condition is placed between the skip condition and
                ' WHERE, so the text filter narrows the 'sale' accounts rather than widening them.
                Case ACCOUNTTYPES.SALESPARTY, ACCOUNTTYPES.Customer
                    ' LIKE with no wildcard acts as an equality match on ac_tr_type, so only
                    ' accounts coded 'sale' are listed.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                                            " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                                            " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                                            "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                                            "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                                            "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                                            "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                                            "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                                            "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.locked,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                                            "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                                            "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                                            " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.ac_tr_type like 'sale') " & WHERE & " order by party;"
                ' Same equality style match as the sales case, here on the code 'purc'.
                Case ACCOUNTTYPES.PURCHASEPARTY
                    ' The type condition is a single LIKE on ac_tr_type with the code 'purc'. LIKE
                    ' compares under the column's collation, so whether a code stored in other
                    ' letter case also matches depends on that collation. The text in this case
                    ' sets no case rule of its own.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                            " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                            " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                            "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                            "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                            "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                            "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                            "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                            "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                            "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                            "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                            " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.ac_tr_type like 'purc') " & WHERE & " order by party;"
                ' Lists both codes 'purc' and 'sale'. The OR is kept inside its own brackets so it
                ' does not loosen the company and skip conditions before it.
                Case ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS
                    ' WHERE is added after the closing bracket of the OR. For example, typing ABC
                    ' in prefix mode lists 'purc' and 'sale' accounts whose party text starts with
                    ' ABC, and excludes accounts of any other code even when their names match.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                            " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                            " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                            "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                            "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                            "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                            "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                            "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                            "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                            "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                            "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                            " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and ((`accountmaster`.ac_tr_type like 'purc') or  (`accountmaster`.ac_tr_type like 'sale')) " & WHERE & " order by party;"
                ' Broker accounts are those coded 'brkr'. The broker join still looks up each
                ' listed account's own acbrokercode, so the p_brok and p_broker columns describe
                ' the broker of the listed broker, not the listed account itself.
                Case ACCOUNTTYPES.BROKER
                    ' Unlike most cases, p_brok_phone has no ifnull here. It is NULL rather than a
                    ' space when the account has no broker.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                            " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                            " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                            "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                            "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                            "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                            "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                            "trim(concat(broker.acphone,space(1),broker.mobile)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                            "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                            "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                            "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                            " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.ac_tr_type like 'brkr') " & WHERE & " order by party;"
                ' One query serves both types. The inner IIf tests _AccountTypes again to choose
                ' the condition, so an account coded 'sale' is listed when the form was opened for
                ' WorkerOrParty and left out when it was opened for JOBBER.
                Case ACCOUNTTYPES.JOBBER, ACCOUNTTYPES.WorkerOrParty
                    ' p_brok_phone has no ifnull here either, so it is NULL when no broker row
                    ' joins. The type condition matches 'jobr' (WorkerOrParty also 'purc' and 'sale').
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                         " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                         " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                         "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                         "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                         "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                         "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                         "trim(concat(broker.acphone,space(1),broker.mobile)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                         "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                         "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                         "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                         " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & IIf(_AccountTypes = ACCOUNTTYPES.WorkerOrParty, " and ((accountmaster.ac_tr_type like 'jobr') or (accountmaster.ac_tr_type like 'purc') or (accountmaster.ac_tr_type like 'sale')) ", " and (`accountmaster`.ac_tr_type like 'jobr') ") & WHERE & " order by party;"
                ' The bracketed OR takes both 'cash' and 'bank' codes without escaping the company
                ' and skip conditions.
                Case ACCOUNTTYPES.CASH_BANK, ACCOUNTTYPES.CASHBANK, ACCOUNTTYPES.BANK
                    ' CASH_BANK, CASHBANK and BANK all run this identical query. A form opened for
                    ' BANK therefore lists accounts coded 'cash' as well as 'bank'.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                           " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                           " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                           "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                           "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                           "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                           "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                           "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                           "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                           "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                           "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                           " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and ((`accountmaster`.ac_tr_type like 'cash') or  (`accountmaster`.ac_tr_type like 'bank')) " & WHERE & " order by party;"
                ' The three actype cases use an equality test. An account whose actype is NULL
                ' satisfies none of actype=2, actype=1 or actype=3, so it appears in none of these
                ' three lists, whatever its ac_tr_type is.
                Case ACCOUNTTYPES.LOAN_ACCOUNT
                    ' This case and the two after it filter on the numeric actype column rather
                    ' than on ac_tr_type. Here the value is 2.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                           " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                           " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                           "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                           "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                           "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                           "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                           "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                           "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                           "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                           "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                           " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.actype=2) " & WHERE & " order by party;"
                ' The filter is actype 1.
                Case ACCOUNTTYPES.SUPPLIRES_ACCOUNT
                    ' Only accounts whose actype is exactly 1 are listed. The company, skip and
                    ' text conditions around it work as in the other cases.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                           " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                           " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                           "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                           "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                           "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                           "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                           "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                           "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                           "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                           "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                           " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.actype=1) " & WHERE & " order by party;"
                ' The filter is actype 3.
                Case ACCOUNTTYPES.PDC_ACCOUNT
                    ' The select list here matches the loan and supplier queries, so SetGrdCols
                    ' gets the same set of columns for all three actype filters.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                           " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                           " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                           "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                           "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                           "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                           "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                           "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                           "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                           "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                           "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                           " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & " and (`accountmaster`.actype=3) " & WHERE & " order by party;"
                ' The IIf compares _AccountTypes with TDS only. TDS gets the 'tdsa' condition,
                ' while TRANSPORTER and Student both fall to the 'stud' condition. All three share
                ' this select list, which also carries the plain locked column seen in the sales
                ' case.
                Case ACCOUNTTYPES.TRANSPORTER, ACCOUNTTYPES.Student, ACCOUNTTYPES.TDS
                    ' Filters on the ac_tr_type code 'stud' (students, as the Student Master saves
                    ' them), or 'tdsa' for the TDS accounts. Transporters are rows of
                    ' transportermaster (p_transport), no account type, and no caller asks for them.
                    strSQL = "select accountmaster.acgpname as grpname,concat(`accountmaster`.acname,' [' ,accountmaster.accode,']') as party,accountmaster.cityname as p_city," &
                                                           " trim(concat(accountmaster.acflatno,space(1),accountmaster.acstreetrd,space(1),accountmaster.acothers,space(1),accountmaster.`cityname`,space(1),upper(cast(ifnull(`statemaster`.stname,space(1)) as char))))" &
                                                           " as p_add,accountmaster.`acpan` as p_pan,accountmaster.`tran` as p_tan,accountmaster.`percentage` as p_per,accountmaster.`int_perc` as p_int_perc,accountmaster.`locked` as p_locked," &
                                                           "accountmaster.`acdhara` as p_dhara,accountmaster.`accramt` as p_cr_limit,accountmaster.`ac_tr_type` as p_tr_type,acgrp.acname as pgrp," &
                                                           "ifnull(broker.cityname,space(1)) as p_brok_city,trim(concat(accountmaster.acphone,space(1),accountmaster.mobile)) as p_phone," &
                                                           "trim(concat(acgrp.acphone,space(1),acgrp.mobile)) as pgrp_phone,ifnull(transportermaster.trnsname,space(1)) as p_transport,ifnull(broker.`acname`,space(1)) as p_broker,ifnull(concat(broker.acname,' [' ,broker.accode,']'),space(1)) as p_broker_code," &
                                                           "ifnull(trim(concat(broker.acflatno,space(1),broker.acstreetrd,space(1),broker.acothers,space(1),broker.`cityname`,space(1))),space(1)) as p_brok_add," &
                                                           "ifnull(trim(concat(broker.acphone,space(1),broker.mobile)),space(1)) as p_brok_phone,ifnull(hastemaster.`hastedesc`,space(1)) as p_haste,accountmaster.trnasid as p_id," &
                                                           "accountmaster.acgrpid as pgrpid,ifnull(transportermaster.trnasid,0) as p_trnsp_id,ifnull(broker.trnasid,0) as p_brok_id, accountmaster.`acexiseno` as ctin,accountmaster.`acgsttin` as stin,accountmaster.locked,accountmaster.actds,accountmaster.pdisc,accountmaster.obal_acid from `accountmaster` left join `accountmaster` acgrp on (`accountmaster`.acgrpid = acgrp.trnasid) " &
                                                           "left join `accountmaster` broker on (broker.`trnasid` = accountmaster.`acbrokercode`) left join `hastemaster` on (hastemaster.trnasid = `accountmaster`.`hastecode`) left join " &
                                                           "`statemaster` on (accountmaster.acstate = `statemaster`.trnasid) left join `transportermaster` on (transportermaster.trnasid = `accountmaster`.trnsprtrcode)" &
                                                           " where (1=1) " & IIf(CompanyIDs.Trim.Length = 0, "", " and (accountmaster.companyid in (" & CompanyIDs & "))") & " and (accountmaster.trnasid<>" & _skipacid & ") " & IIf(_AccountTypes = ACCOUNTTYPES.TDS, " and (`accountmaster`.ac_tr_type like 'tdsa') ", " and (`accountmaster`.ac_tr_type like 'stud') ") & WHERE & " order by party;"
                ' This case has no statement, so strSQL keeps its empty starting value, the same
                ' as for any type that has no case.
                Case ACCOUNTTYPES.BUFCANB_NO
            End Select

            ' All grid changes happen inside this With. EndUpdate sits in the Finally block rather
            ' than here, so the grid leaves update mode even when the query or binding throws.
            With flxLister
                ' The grid is detached first so it lets go of the previous result before its rows
                ' are reset. BeginUpdate stops repainting until EndUpdate.
                .DataSource = Nothing
                .BeginUpdate()
                ' One row is kept for the header. Cols.Fixed = 0 removes the row header column, so
                ' the bound columns start at the left edge.
                .Rows.Count = 1
                .Cols.Fixed = 0
                ' Fill opens _CONN if it is closed and returns it to closed afterwards. A
                ' connection that is already open stays open. Using disposes the adapter, but not
                ' the connection.
                Using adp As New MySqlDataAdapter(strSQL, _CONN)
                    ' The text is bound as @search and only wrapped with '%' in SQL, so a '%' or
                    ' '_' typed by the user still works as a LIKE wildcard. Empty text turns the
                    ' pattern into '%', which lists every row whose searched expression is not
                    ' NULL.
                    adp.SelectCommand.Parameters.AddWithValue("@search", txtSearch.Text)
                    ' dst starts empty, so after Fill its first table is this query's result, and
                    ' the lines below read it as Tables(0). If Fill throws, control jumps to the
                    ' Catch, the new DataSource is never set, and the label and Select button keep
                    ' their earlier values.
                    adp.Fill(dst)
                End Using
                ' The result is bound even when it is empty, so the column headers still show.
                .DataSource = dst.Tables(0)
                ' Select is enabled only when there is at least one row to pick.
                If dst.Tables(0).Rows.Count > 0 Then
                    ' The button follows the row count of each search, so a later search that
                    ' finds nothing disables it again.
                    BTN_SELECT.Enabled = True
                    ' The count comes from the bound table. For 12 rows the label reads "12
                    ' item(s) found.".
                    lblMessage.Text = dst.Tables(0).Rows.Count.ToString & " item(s) found."
                Else
                    ' An empty result still leaves the grid bound with its headers, but nothing
                    ' can be selected.
                    BTN_SELECT.Enabled = False
                    lblMessage.Text = "There are no items found!"
                End If

                ' This runs after binding so the columns it lays out exist, and before EndUpdate
                ' so the grid is painted once with the final layout.
                SetGrdCols()


            End With
        Catch ex As Exception
            ' This sets retval to the value it started with, so the return value is the same as on
            ' success.
            retval = 0
            ' The method name in brackets points to where the error came from. The grid keeps
            ' whatever state it had reached before the exception.
            XtraMessageBox.Show("[SearchText]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate runs on both the success path and the error path, so painting of flxLister
            ' is not left suspended after a failed search.
            flxLister.EndUpdate()
            ' The DataSet is disposed once binding is done. The grid still holds the table object
            ' that was set as its DataSource.
            dst.Dispose()
        End Try
        ' Callers receive retval, which no path in this method sets to anything but 0. Results
        ' reach the user through the grid, the label and the Select button.
        Return retval
    End Function
#End Region

End Class
