' Looks up bills in billmaster, mostly by bill number, and returns them with names from the
' account, menu, broker, book and other master tables joined in. Each method builds one SQL string
' and fills a DataSet or DataTable through a MySqlDataAdapter on the caller's connection. Bill
' kinds are told apart by ranges and digit patterns of billmaster.MenuType. The bill number is
' passed as the @Bill parameter, while company, party and bill ids are Integers concatenated into
' the text. GetBillDetails is keyed by billmaster.TrnasID, the same value the searches return as
' BillTransID. On failure each method hands the message and its own name to Exceptions and returns
' the container as it stands.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports MySql.Core
Imports System.Windows.Forms
Imports RaldaDor.Tables
Imports RaldaDor.Classes

Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Matches Bill exactly, with one query per BillType. party=0 skips the account filter;
    ''' otherwise recheck True excludes that account and recheck False requires it. nonclearedonly
    ''' adds Upd='0' only when recheck is False. Example: party=5, recheck=False,
    ''' nonclearedonly=True gives AcTrnasID=5 and Upd='0'; the same call with recheck=True gives
    ''' only AcTrnasID&lt;&gt;5. BillTypes.All ignores party, recheck and nonclearedonly.
    ''' </summary>
    Public Function SearchBill(ByVal Bill As String, ByVal BillType As BillTypes, ByVal CompanyID As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection, ByVal pShowGpBils As Boolean, ByVal ShowHndInwBills As Boolean, Optional ByVal party As Integer = 0, Optional ByVal nonclearedonly As Boolean = False, Optional ByVal recheck As Boolean = False) As DataSet
        Dim ds As New DataSet
        Dim GrpAC As String = ""
        Dim qrystr As String = ""

        ' Every branch selects the same columns from the same joins and differs only in its WHERE
        ' clause; a BillType outside these five Cases leaves qrystr empty. The list holds
        ' billmaster.MenuType plus a second column aliased MenuType, and accode twice. Fill keeps
        ' the first of a repeated name and gives later ones a numbered name such as MenuType1.
        Select Case BillType
            Case BillTypes.All

                ' Looks in exactly CompanyID, without GetChildCompanyIds, and has no MenuType
                ' filter, so a number shared by purchase, sale and return bills of that company
                ' returns all of them. The left joins keep bills whose account, menu, broker, book
                ' or haste row is missing, putting a space or 0 in its place. brokdate falls back
                ' to the current time and brokamt to 0 when no brokerage row matches. A bill with
                ' several brokerage rows appears once per row.
                qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                    "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                    "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                    "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                    "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                    "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,ifnull(accountmaster.accode,space(1)) as accode, " +
                    "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste, " +
                    "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote, ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                    "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                    "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                    "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                    "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                    "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                    "WHERE (billmaster.Bill=@Bill) AND (billmaster.CoID IN (" & CompanyID & ")) AND (billmaster.`NetAmount`>0) " +
                    "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"

            ' ShowHndInwBills only decides whether MenuTypes 6100–6199 are kept. pShowGpBils goes
            ' to GetChildCompanyIds, which builds the CoID IN list here and in the sale and return
            ' branches.
            Case BillTypes.PurchaseBill
                ' The digit tests read MenuType as text. 105 passes on its first digit, while
                ' 6150 and 210 pass on their second digit. Here the whole digit test is AND'ed
                ' with "not between 200 and 299", so 6150 qualifies and 210 does not.
                If ShowHndInwBills = True Then
                    ' Keeps the 6100–6199 types, so this returns everything the Else branch does
                    ' plus those. The test reads only the first two characters, so 10001, the
                    ' single type AgencyPurchase searches, also qualifies here.
                    qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                       "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                       "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                       "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                       "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                       "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,ifnull(accountmaster.accode,space(1)) as accode, " +
                       "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste," +
                       "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote,ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                       "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                       "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                       "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                       "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                       "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                       "WHERE (billmaster.Bill = @Bill) AND ((SUBSTRING(`billmaster`.MenuType,1,1)='1' OR SUBSTRING(`billmaster`.MenuType,2,1)='1') " +
                       "and (billmaster.MenuType not between 200 and 299)) and " +
                       "(billmaster.CoID IN (" & GetChildCompanyIds(CompanyID, mysqlconn, pShowGpBils) & ")) " &
                       IIf(party = 0, "", IIf(recheck = True, " AND (billmaster.AcTrnasID<>" & party & ")", "AND (billmaster.AcTrnasID=" & party & ")")) &
                       IIf(recheck = False, IIf(nonclearedonly = False, "", " AND (billmaster.Upd='0')"), "") &
                    " AND (billmaster.`NetAmount`>0) " +
                       "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"
                Else
                    ' Adds the 6100–6199 exclusion. Traced for MenuType 6150: the digit test and
                    ' the 200–299 test both let it through, but this range test drops it, so it
                    ' appears only when ShowHndInwBills is True. 105 and 10001 still pass.
                    qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                       "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                       "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                       "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                       "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                       "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,ifnull(accountmaster.accode,space(1)) as accode, " +
                       "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste," +
                       "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote,ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                       "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                       "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                       "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                       "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                       "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                       "WHERE (billmaster.Bill = @Bill) AND (SUBSTRING(`billmaster`.MenuType,1,1)='1' OR SUBSTRING(`billmaster`.MenuType,2,1)='1') and (billmaster.MenuType not between 6100 and 6199) and (billmaster.MenuType Not between 200 And 299) and (billmaster.CoID IN (" & GetChildCompanyIds(CompanyID, mysqlconn, pShowGpBils) & ")) " &
                       IIf(party = 0, "", IIf(recheck = True, " And (billmaster.AcTrnasID<>" & party & ")", "And (billmaster.AcTrnasID=" & party & ")")) &
                       IIf(recheck = False, IIf(nonclearedonly = False, "", " And (billmaster.Upd='0')"), "") &
                    " AND (billmaster.`NetAmount`>0) " +
                       "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"
                End If

            Case BillTypes.SaleBill
                ' Sale bills are the numeric range 200–299 with no digit test, exactly the range
                ' both purchase branches exclude, so a type lands in at most one of those two
                ' lists. Unlike the All and purchase branches, the second accode column has no
                ' IFNULL and is NULL where the account join finds nothing.
                qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                    "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                    "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                    "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                    "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                    "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,accountmaster.accode, " +
                    "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste," +
                    "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote ,ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                    "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                    "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                    "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                    "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                    "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                    "WHERE (billmaster.Bill = @Bill) AND (billmaster.MenuType BETWEEN 200 AND 299) AND " +
                    "(billmaster.CoID IN (" & GetChildCompanyIds(CompanyID, mysqlconn, pShowGpBils) & ")) " &
                    IIf(party = 0, "", IIf(recheck = True, "AND (billmaster.AcTrnasID<>" & party & ")", "AND (billmaster.AcTrnasID=" & party & ")")) &
                    IIf(recheck = False, IIf(nonclearedonly = False, "", "AND (billmaster.Upd='0')"), "") &
                    " AND (billmaster.`NetAmount`>0) " +
                    "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"

            Case BillTypes.SalesReturn
                ' Sales returns are MenuType 700–799. The purchase digit test does not exclude
                ' this range, so a type such as 710, with '1' as its second digit, is returned by
                ' both the purchase search and this one.
                qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                    "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                    "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                    "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                    "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                    "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,accountmaster.accode, " +
                    "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste," +
                    "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote,ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                    "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                    "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                    "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                    "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                    "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                    "WHERE (billmaster.Bill = @Bill) AND (billmaster.MenuType BETWEEN 700 AND 799) AND " +
                    "(billmaster.CoID IN (" & GetChildCompanyIds(CompanyID, mysqlconn, pShowGpBils) & ")) " &
                    IIf(party = 0, "", IIf(recheck = True, "AND (billmaster.AcTrnasID<>" & party & ")", "AND (billmaster.AcTrnasID=" & party & ")")) &
                    IIf(recheck = False, IIf(nonclearedonly = False, "", "AND (billmaster.Upd='0')"), "") &
                    " AND (billmaster.`NetAmount`>0) " +
                    "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"

            Case BillTypes.AgencyPurchase
                ' Agency purchases are the single type 10001. Like All, this branch searches only
                ' CoID = CompanyID without child companies, while party, recheck and
                ' nonclearedonly act as in the other branches.
                qrystr = "SELECT billmaster.MenuType,billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                    "billmaster.SlipVoucher,ifnull(accountmaster.AcName,space(1)) as AcName,ifnull(accountmaster.TrnasID,0) AS AccTransID, " +
                    "ifnull(accountmaster.accode,space(1)) as accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                    "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                    "IFNULL(BROKER.TrnasID,0) AS BROKER_ID,IFNULL(BROKER.ACNAME,SPACE(1)) AS BROKER_NAME, " +
                    "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,accountmaster.accode, " +
                    "billmaster.takacleared,ifnull(hastemaster.HasteDesc,SPACE(1)) AS haste," +
                    "ifnull(BOOK.AcName,space(1)) as book,ifnull(BOOK.TrnasID,0) AS bookid,'' AS PARTY_GST,billmaster.dcnote,ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) " +
                    "left JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                    "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                    "LEFT OUTER JOIN `accountmaster` BROKER ON (billmaster.BrokerCode = BROKER.TrnasID) " +
                    "LEFT OUTER JOIN `accountmaster` BOOK ON (billmaster.mnuAcTransID = BOOK.TrnasID) " +
                    "LEFT OUTER JOIN `hastemaster` ON (billmaster.HasteCode = hastemaster.TrnasID) " +
                    "WHERE (billmaster.Bill = @Bill) AND (billmaster.MenuType=10001) AND " +
                    "(billmaster.CoID IN (" & CompanyID & ")) " &
                    IIf(party = 0, "", IIf(recheck = True, "AND (billmaster.AcTrnasID<>" & party & ")", "AND (billmaster.AcTrnasID=" & party & ")")) &
                    IIf(recheck = False, IIf(nonclearedonly = False, "", "AND (billmaster.Upd='0')"), "") &
                    " AND (billmaster.`NetAmount`>0) " +
                    "order by billmaster.BillDate,lpad(billmaster.Bill,'0',20);"

        End Select

        ' An error in building the adapter or filling it is caught and passed to Exceptions with
        ' the method name. The DataSet is returned either way, possibly without rows.
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@Bill", Bill)
                ' Fill places the rows in a table named Table, the first entry of ds.Tables.
                da.Fill(ds)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "SearchBill") : Finally
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' A pattern search: Bill goes to LIKE, so it may hold % or _ wildcards, and without them it
    ''' must match the whole value. Only PurchaseBill and SaleBill build a query; other types leave
    ''' qrystr empty. The search covers exactly one company and inner-joins accountmaster, so bills
    ''' without a matching account are left out, unlike the first overload.
    ''' </summary>
    Public Function SearchBill(ByVal Bill As String, ByVal BillType As BillTypes, ByVal pbillEnum As BillEnum, ByVal CompanyID As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim GrpAC As String = ""
        Dim qrystr As String = ""
        Dim payfilter As String = ""
        ' Both adds no Upd filter and Paid keeps Upd '1'. Every other BillEnum value falls to Case
        ' Else and keeps Upd '0'.
        Select Case pbillEnum
            Case BillEnum.Both
                payfilter = ""
            Case BillEnum.Paid
                payfilter = " AND (billmaster.Upd LIKE '1') "
            Case Else
                payfilter = " AND (billmaster.Upd LIKE '0') "
        End Select
        Select Case BillType
            Case BillTypes.PurchaseBill

                ' This purchase test lacks the first overload's 200–299 exclusion. MenuType 210
                ' passes on its second digit, so a 210 bill appears in this list and in the sale
                ' list below. Rows sort by VoucherNo, then BillDate, then account name.
                qrystr = "SELECT billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                    "billmaster.SlipVoucher,accountmaster.AcName,accountmaster.TrnasID AS AccTransID, " +
                    "accountmaster.accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                    "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                    "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,accountmaster.accode " +
                    "FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                    "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                    "WHERE (billmaster.Bill like @Bill) AND (SUBSTRING(`billmaster`.MenuType,1,1)='1' OR SUBSTRING(`billmaster`.MenuType,2,1)='1') AND (billmaster.CoID =" & CompanyID & ") " & payfilter &
                    " AND (billmaster.`NetAmount`>0) " +
                    "order by billmaster.VoucherNo,billmaster.BillDate,accountmaster.AcName;"
            Case BillTypes.SaleBill
                ' Uses the same 200–299 sale range as the first overload. Ties on VoucherNo and
                ' BillDate are broken by the bill number, not the account name.
                qrystr = "SELECT billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.BillDate, " +
                     "billmaster.SlipVoucher,accountmaster.AcName,accountmaster.TrnasID AS AccTransID, " +
                     "accountmaster.accode,billmaster.VoucherNo,IFNULL(menumaster.MenuDesc,SPACE(1)) as menu, " +
                     "IFNULL(menumaster.MenuType,billmaster.MenuType) AS MenuType, " +
                     "IFNULL(menumaster.TrnasID,0) as menuid,IFNULL(menumaster.TemplateID,0) as eptid,accountmaster.accode " +
                     "FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                     "LEFT OUTER JOIN `menumaster` ON (billmaster.MenuType = menumaster.MenuType) " +
                     "WHERE (billmaster.Bill like @Bill) AND (billmaster.MenuType BETWEEN 200 AND 299) AND (billmaster.CoID =" & CompanyID & ") " & payfilter &
                     " AND (billmaster.`NetAmount`>0) " +
                     "order by billmaster.VoucherNo,billmaster.BillDate,billmaster.Bill;"
        End Select
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@Bill", Bill)
                da.Fill(ds)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "SearchBill") : Finally
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns bills of one kind in CompanyID matching the Bill pattern, each tagged by whether it
    ''' belongs to party. Only PurchaseBill (101–199) and SaleBill (201–299) set Amt. MenuType 200
    ''' counts as a sale in SearchBill but falls outside both ranges here.
    ''' </summary>
    Public Function SearchBilltrans(ByVal Bill As String, ByVal BillType As BillTypes, ByVal CompanyID As Integer, ByVal mysqlconn As MySqlConnection, ByVal party As Integer) As DataSet
        Dim ds As New DataSet
        Dim Amt As String = ""
        Dim qrystr As String = ""
        Select Case BillType
            Case BillTypes.PurchaseBill
                Amt = "BETWEEN 101 AND 199"
            Case BillTypes.SaleBill
                Amt = "BETWEEN 201 AND 299"
        End Select

        ' The two halves differ only in the AcTrnasID=party filter and the ORIGINAL flag, '1' or
        ' '0'. UNION drops only rows equal in every column, and ORIGINAL always differs between
        ' the halves. So a party's bill comes back twice, once as '1' and once as '0', while
        ' another account's bill comes back once as '0'. Example: party=5 with matching bills for
        ' accounts 5 and 7 gives three rows. Both joins are inner, so a MenuType with no
        ' menumaster row drops the bill. There is no NetAmount filter and no ORDER BY.
        qrystr = "SELECT billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.SlipVoucher,accountmaster.AcName, " +
                     "accountmaster.TrnasID AS AccTransID,accountmaster.accode,billmaster.VoucherNo,menumaster.MenuDesc AS menu," +
                     "menumaster.MenuType, menumaster.TrnasID AS menuid,menumaster.TemplateID AS eptid,'1' AS ORIGINAL " +
                     "FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                     "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " +
                     "WHERE billmaster.Bill LIKE @Bill AND " + " billmaster.MenuType " & Amt & " AND billmaster.CoID = " & CompanyID &
                     " AND billmaster.AcTrnasID =" & party &
                     " UNION " +
                     "SELECT billmaster.Bill,billmaster.TrnasID AS BillTransID,billmaster.SlipVoucher,accountmaster.AcName, " +
                     "accountmaster.TrnasID AS AccTransID,accountmaster.accode,billmaster.VoucherNo,menumaster.MenuDesc AS menu," +
                     "menumaster.MenuType, menumaster.TrnasID AS menuid,menumaster.TemplateID AS eptid, '0' AS ORIGINAL " +
                     "FROM billmaster INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " +
                     "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " +
                     "WHERE billmaster.Bill LIKE @Bill AND " + "billmaster.MenuType " & Amt & " AND billmaster.CoID =" & CompanyID & ";"
        ' Failures are reported to Exceptions under the name SearchBilltrans, and the DataSet is
        ' returned as it stands.
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@Bill", Bill)
                da.Fill(ds)
            End Using

        Catch ex As Exception : Exceptions(ex.Message, "SearchBilltrans") : Finally
        End Try

        Return ds

    End Function


    ''' <summary>
    ''' Agency lookup for one customer: an exact Bill match, MenuType anywhere in 10001–10999 (wider
    ''' than the single 10001 of SearchBill's AgencyPurchase), one company, and AcTrnasID equal to
    ''' pCustomer. The account joined is the one in mnuAcTransID, the link SearchBill labels book.
    ''' So AcName and AccTransID describe that account, not pCustomer, and the inner join drops
    ''' bills without it.
    ''' </summary>
    Public Function SearchBill_Agency(ByVal Bill As String, ByVal pCustomer As Integer, ByVal CompanyID As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim qrystr As String = ""

        qrystr = "SELECT billmaster.Bill,billmaster.TrnasID AS BillTransID, " +
             "billmaster.SlipVoucher, accountmaster.AcName,accountmaster.TrnasID AS AccTransID " +
             "FROM billmaster " +
             "INNER JOIN accountmaster ON (billmaster.mnuAcTransID = accountmaster.TrnasID) " +
             "WHERE (billmaster.Bill = @Bill) AND (billmaster.MenuType BETWEEN 10001 AND 10999) AND " +
             "(billmaster.CoID =" & CompanyID & ") AND (billmaster.AcTrnasID =" & pCustomer & ");"
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@Bill", Bill)
                da.Fill(ds)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "SearchBill_Agency") : Finally
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns one bill's amounts, dates, quantities, discount and terms as a DataTable rather than
    ''' a DataSet.
    ''' </summary>
    Public Function GetBillDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        ' Nullable amounts default to 0 and texts to a space. RecPayAmount goes through ABS, so
        ' T_RECD_AMT is never negative whatever sign is stored. TRANSPORT comes from the bill's
        ' TranportrCode and TERMS from the bill's account, both through left joins, so a missing
        ' row gives a space. ex_al_total is returned as TDS_PERC and others as TDS. GROUP BY
        ' TrnasID keeps at most one row, and an unknown pbillid gives an empty table.
        Dim qrystr As String = "SELECT IFNULL(billmaster.NetAmount, 0) AS BAMT," +
                 "IFNULL(billmaster.bremark,SPACE(1)) AS bremark, " +
                  "ABS(IFNULL(billmaster.RecPayAmount, 0)) AS T_RECD_AMT," +
                  "IFNULL(billmaster.RG_AMT, 0) AS T_RG_AMT, " +
                  "IFNULL(billmaster.TOT_AL, 0) AS T_TOT_AL," +
                  "IFNULL(billmaster.RG_PAID, 0) AS T_RG_PAID, billmaster.BillDate as B_DATE,billmaster.Dhara," +
                  "billmaster.PayDays,billmaster.VoucherNo,billmaster.duedate, " +
                  "IFNULL(billmaster.tot_pcs,0) AS PCS,IFNULL(billmaster.tot_qty,0) AS QTY,IFNULL(billmaster.BrokerCode,0) AS BCD,billmaster.UPD,billmaster.Remarks, " +
                  "IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT,IFNULL(accountmaster.AcTERMS,SPACE(1)) AS TERMS,IFNULL(billmaster.NoOfCases,SPACE(1)) AS NOCASE,billmaster.TAXBLE_AMT,billmaster.DCNOTE, " +
                  "billmaster.discper AS DISC_PERC,billmaster.disc AS DISC_AMT,billmaster.ex_al_total AS TDS_PERC,billmaster.others AS TDS " +
                  "FROM billmaster " +
                  "LEFT JOIN transportermaster ON (transportermaster.TrnasID = billmaster.TranportrCode) " +
                  "LEFT JOIN accountmaster ON (accountmaster.TrnasID = billmaster.AcTrnasID) " +
                  "WHERE billmaster.TrnasID = " & pbillid & " GROUP BY billmaster.TrnasID;"
        ' The caught message goes to Exceptions as GetBillDetails, and dt is returned as it
        ' stands.
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, mysqlconn)
                da.Fill(dt)
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "GetBillDetails")
        End Try
        Return dt
    End Function
End Class
