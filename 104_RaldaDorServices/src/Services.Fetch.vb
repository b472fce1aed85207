' Reads master, stock and account lookup data from a MySQL database, mostly by building one SELECT
' per call and filling a new DataSet or DataTable with it. Most public methods take an optional
' connection: when one is passed it is used as is, otherwise a connection is opened from
' dbConnBuildr.ConnectionString and disposed when the call ends. GetDesignMasterForLister and
' GetItemListerforTransfer need the caller's connection, while GetItemSub and
' GetAccountMasterAutoComplate always open their own. Company and account IDs are joined into the
' SQL text, and only the autocomplete search binds a parameter. On an exception each method passes
' the message and its own name to Exceptions and does not rethrow, so the caller gets back
' whatever the result held at that point, often an empty container, "" or 0.
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Validator.Interface

Partial Public Class Fetch
    Inherits ObjectDisposeClass
#Region "Objects"
#End Region

#Region "Function to Get GSTRate"

    ''' <summary>
    ''' Picks a rate for an invoice date from the gstrates row with the latest cdate. If that cdate
    ''' is later than the invoice date, the row's orate is returned, otherwise its nrate. For
    ''' example, with a newest cdate of day 10, an invoice on day 5 gets orate, and invoices on day
    ''' 10 or day 12 get nrate. The query runs through ExecuteQuery on the connection passed in.
    ''' </summary>
    Private Function GetGSTChangedRate(ByVal invoicedate As Date, ByVal mysqlconn As  _
        MySqlConnection) As Double
        ' Returned unchanged when gstrates has no rows or the query throws.
        GetGSTChangedRate = 0

        Dim strSql As String = ""
        Dim dt As DataTable = New DataTable
        Try
            Dim dr As DataRow = Nothing

            ' Descending order puts the most recent cdate first, and that row is the only one the
            ' loop reads.
            strSql = "select * from gstrates order by cdate desc;"
            dt = ExecuteQuery(strSql, mysqlconn).Tables(0)
            For Each dr In dt.Rows
                ' The test is strictly greater than, so an invoice dated on cdate itself already
                ' takes nrate.
                If CDate(dr("cdate")) > invoicedate Then
                    GetGSTChangedRate = CDbl(dr("orate"))
                Else
                    GetGSTChangedRate = CDbl(dr("nrate"))
                End If
                ' Exit For stops after the first row, so older rate rows are never consulted. An
                ' invoice older than two changes still gets the newest row's orate.
                Exit For
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetGSTChangedRate")
        Finally
            ' dt starts as an empty DataTable so this Dispose has something to act on even when
            ' the query fails before assignment.
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
#End Region

#Region "Function to Get Datas"

    ''' <summary>
    ''' Returns one table of both items and designs, joined by UNION ALL. Because UNION ALL matches
    ''' columns by position, the two SELECTs in each branch must keep the same column count and
    ''' order. The result's column names come from the first SELECT. With BarCodeEnabled, stock and
    ''' opening stock come from item_stran and design_stran for CompanyID. Without it, item stock is
    ''' summed from btrans, as the comment on the other branch describes.
    ''' </summary>
    Public Function GetItemDesignLister(ByVal CompanyID As Integer, _
      Optional ByVal BarCodeEnabled As Boolean = False, Optional ByVal mysqlConn As MySqlConnection =  _
      Nothing) As DataSet
        GetItemDesignLister = New DataSet
        Dim strSql As String = ""

        If BarCodeEnabled Then
            ' The closing ORDER BY sorts the whole union, not just the design half. LPAD pads
            ' codes to ten characters so short numeric codes sort by value, for example "7"
            ' becomes "0000000007" and comes before "0000000012". LPAD also cuts longer codes down
            ' to ten characters, so such codes sort only on their first ten. Design rows take
            ' SaleRate from the itemmaster row whose trnasid equals the design's qualityid, or 0
            ' when there is none.
            strSql = "SELECT itemmaster.itcode AS Code,itemmaster.ItemName as ItemName,itemmaster.ItemRate AS PurcRate," & _
                    "itemmaster.ItemSaleRate AS SaleRate, itemmaster.Cut,itemmaster.PER,itemmaster.pack,itemmaster.ItemDesc AS Description," & _
                    "itemmaster.GpName AS GroupID,itemmaster.RETAIL_RATE, itemmaster.RateIncOfVAT,itemmaster.ItemVatPer AS VATPerc,itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE," & _
                    " itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT," & _
                    " itemmaster.POST,itemmaster.SUBGRPID,ifnull(item_stran.OPE_STOCK,0) AS OpeningStock,ifnull(item_stran.CLO_STOCK,0) AS Stock,ifnull(item_stran.Balance,0),CONCAT('', '') AS IMAGE, " & _
                    " itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL,itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR FROM itemmaster" & _
                    " LEFT OUTER JOIN item_stran ON (itemmaster.TrnasID = item_stran.ITEMCODE) And (item_stran.CO_ID =" & CompanyID & ")" & _
                    " UNION ALL " & _
                    "SELECT designmaster.DESIGN AS Code,designmaster.QUALITY as ItemName,designmaster.LRATE,ifnull(itemmaster.itemsalerate,0) as SaleRate,designmaster.CUT,designmaster.PER," & _
                    " designmaster.PACK AS PCS,CONCAT('', '') AS DESCRIPTION,CONCAT('', '') AS GroupID,0 as RETAIL_RATE,0 AS RateIncOfVAT,0 AS VATPerc,designmaster.TRNASID," & _
                    " CONCAT('', '') AS BATCHNO,itemmaster.HSNCODE,0 AS ADDLESS_ID,0 AS ADDLESS_AC_ID,CONCAT('', '') AS ADDLESS_DESC," & _
                    " CONCAT('', '') AS KIND,CONCAT('', '') AS CAL_BILL_AMT,0 AS POST,0 as SUBGRPID,ifnull(design_stran.OPE_STOCK,0) AS OpeningStock,ifnull(design_stran.CLO_STOCK,0) AS Stock, " & _
                    " ifnull(design_stran.Balance,0),designmaster.IMAGE,' ' as COLOUR,' ' as BRAND,' '  as MTRDTAIL,' ' as desg,' ' as qname,' ' as gpname,' ' as design_img,' ' as GST_SGR" & _
                    " FROM designmaster LEFT OUTER JOIN design_stran ON (designmaster.DESIGN = design_stran.DESIGN) And (design_stran.CO_ID =" & CompanyID & ") left join itemmaster on (itemmaster.trnasid=designmaster.qualityid) " & _
                    " ORDER BY LPAD(Code,10,'0');"
        Else
            ' Stock here is the company's total purchased minus total sold from btrans, or 0 for
            ' an item with no transactions. Grouping by ItemName merges items that share a name into
            ' one row. In this branch design rows take SaleRate from designmaster.RATE, unlike the
            ' barcode branch.
            strSql = "SELECT itemmaster.ItemName as ItemName,itemmaster.itcode AS Code,itemmaster.ItemRate AS PurcRate,itemmaster.ItemSaleRate AS SaleRate, itemmaster.Cut,itemmaster.PER," & _
                    "itemmaster.pack,itemmaster.ItemDesc AS Description,itemmaster.GpName AS GroupID,itemmaster.RETAIL_RATE, itemmaster.RateIncOfVAT,itemmaster.ItemVatPer AS VATPerc," & _
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE, itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT," & _
                    "itemmaster.POST,itemmaster.SUBGRPID,0 AS OpeningStock,ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) AS Stock,0 as Balance,CONCAT('', '') AS IMAGE, " & _
                    "itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL,itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR" & _
                    " FROM itemmaster left join btrans on (itemmaster.trnasid = btrans.itemcode) And (btrans.COMPANYID =" & CompanyID & ") group by ItemName UNION ALL " & _
                    "SELECT designmaster.QUALITY as ItemName,designmaster.DESIGN,designmaster.LRATE,designmaster.RATE,designmaster.CUT,designmaster.PER," & _
                    " designmaster.PACK,CONCAT('', '') AS DESCRIPTION,CONCAT('', '') AS GroupID,0 as RETAIL_RATE,0 AS RateIncOfVAT,0 AS VATPerc,designmaster.TRNASID," & _
                    " CONCAT('', '') AS BATCHNO,itemmaster.HSNCODE,0 AS ADDLESS_ID,0 AS ADDLESS_AC_ID,CONCAT('', '') AS ADDLESS_DESC," & _
                    " CONCAT('', '') AS KIND,CONCAT('', '') AS CAL_BILL_AMT,0 AS POST,0 AS SUBGRPID,design_stran.OPE_STOCK AS OpeningStock,design_stran.CLO_STOCK AS Stock," & _
                    " design_stran.Balance,designmaster.IMAGE, ' ' as COLOUR,' ' as BRAND,' '  as MTRDTAIL,' ' as desg,' ' as qname,' ' as gpname,' ' as design_img,' ' as GST_SGR" & _
                    " FROM designmaster LEFT OUTER JOIN design_stran ON (designmaster.DESIGN = design_stran.DESIGN) And (design_stran.CO_ID =" & CompanyID & ") left join itemmaster on (itemmaster.trnasid=designmaster.qualityid) " & _
                    " group by ItemName ORDER BY ItemName;"
        End If

        ' The query text is fixed before the Try, so an exception here can only come from the
        ' connection or the fill.
        Try
            ' A caller's connection is neither opened nor closed here. DbDataAdapter.Fill opens a
            ' closed connection for the fill and closes it again, so it is left in the state it
            ' arrived in.
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetItemDesignLister)
                End Using
            Else
                ' The local connection is opened here and disposed by Using even when Fill throws.
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using da As New MySqlDataAdapter(strSql, localConn)
                        da.Fill(GetItemDesignLister)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Any table that was partly or fully filled before the failure stays in the DataSet
            ' that is returned.
            Exceptions(ex.Message, "GetItemDesignLister")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Lists designs with their quality's item name. The INNER JOIN leaves out any design whose
    ''' QUALITYID matches no itemmaster TRNASID. The SQL does not use CompanyID. The adapter runs on
    ''' the caller's connection, and there is no fallback to a local one.
    ''' </summary>
    Public Function GetDesignMasterForLister(ByVal CompanyID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        GetDesignMasterForLister = New DataTable
        Dim strSql As String = ""
        strSql = "SELECT designmaster.DESIGN,itemmaster.ITEMNAME,designmaster.RATE,designmaster.CUT,designmaster.PACK," & _
            " designmaster.BARCTAG,designmaster.IMAGE,designmaster.QUALITYID,designmaster.PER,designmaster.DESCRIPTION," & _
            " designmaster.TRNASID FROM designmaster INNER JOIN itemmaster ON (designmaster.QUALITYID = itemmaster.TRNASID) ORDER BY designmaster.DESIGN;"


        Try
            Using da As New MySqlDataAdapter(strSql, mysqlConn)
                da.Fill(GetDesignMasterForLister)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignMasterForLister")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Lists the items that have btrans rows for the company with BILLTRANSID above 0, one row per
    ''' btrans.ITEMCODE and ordered by item name. The item_stran figures come from correlated
    ''' subqueries, and each becomes 0 through IFNULL when there is no row for the item and company.
    ''' MySQL rejects a subquery that returns more than one row, so these expect at most one
    ''' item_stran row per item and company. The SQL is the same whatever the value of
    ''' pFixedAssetList.
    ''' </summary>
    Public Function GetItemListerforTransfer(ByVal CompanyID As Integer, ByVal mysqlConn As  _
        MySqlConnection, ByVal pFixedAssetList As Boolean) As DataTable
        GetItemListerforTransfer = New DataTable
        Dim strSql As String = ""
        If pFixedAssetList = False Then
            ' MACHINENO is not grouped or aggregated, so under GROUP BY it comes from one of the
            ' item's btrans rows. Because the join is a LEFT JOIN, a btrans ITEMCODE with no
            ' itemmaster row still gives a row, with null item columns.
            strSql = "SELECT itemmaster.ItemName,itemmaster.itcode AS Code,btrans.MACHINENO AS MechineNo,itemmaster.ItemRate AS PurcRate," & _
                " itemmaster.ItemSaleRate AS SaleRate,itemmaster.Cut,itemmaster.PER,itemmaster.pack,itemmaster.ItemDesc AS Description," & _
                " itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT,itemmaster.ItemVatPer AS VATPerc,itemmaster.TrnasID,itemmaster.BATCHNO," & _
                " itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND," & _
                " itemmaster.CAL_BILL_AMT,itemmaster.POST," & _
                " IFNULL((SELECT item_stran.OPE_STOCK FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID =" & CompanyID & ")), 0) AS OpeningStock," & _
                " IFNULL((SELECT item_stran.CLO_STOCK FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID = " & CompanyID & ")), 0) AS Stock," & _
                " IFNULL((SELECT item_stran.Balance FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID = " & CompanyID & ")), 0) AS Balance" & _
                " FROM btrans LEFT OUTER JOIN itemmaster ON (btrans.ITEMCODE = itemmaster.TRNASID) WHERE (btrans.COMPANYID =" & CompanyID & ") And (btrans.BILLTRANSID > 0)" & _
                " GROUP BY btrans.ITEMCODE ORDER BY itemmaster.ITEMNAME;"
        Else
            strSql = "SELECT itemmaster.ItemName,itemmaster.itcode AS Code,btrans.MACHINENO AS MechineNo,itemmaster.ItemRate AS PurcRate," & _
                " itemmaster.ItemSaleRate AS SaleRate,itemmaster.Cut,itemmaster.PER,itemmaster.pack,itemmaster.ItemDesc AS Description," & _
                " itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT,itemmaster.ItemVatPer AS VATPerc,itemmaster.TrnasID,itemmaster.BATCHNO," & _
                " itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND," & _
                " itemmaster.CAL_BILL_AMT,itemmaster.POST," & _
                " IFNULL((SELECT item_stran.OPE_STOCK FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID =" & CompanyID & ")), 0) AS OpeningStock," & _
                " IFNULL((SELECT item_stran.CLO_STOCK FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID = " & CompanyID & ")), 0) AS Stock," & _
                " IFNULL((SELECT item_stran.Balance FROM item_stran WHERE(item_stran.ITEMCODE = itemmaster.TrnasID) And(item_stran.CO_ID = " & CompanyID & ")), 0) AS Balance" & _
                " FROM btrans LEFT OUTER JOIN itemmaster ON (btrans.ITEMCODE = itemmaster.TRNASID) WHERE (btrans.COMPANYID =" & CompanyID & ") And (btrans.BILLTRANSID > 0)" & _
                " GROUP BY btrans.ITEMCODE ORDER BY itemmaster.ITEMNAME;"
        End If

        ' There is no local-connection fallback here, so a Nothing connection makes the adapter
        ' throw, and that lands in the Catch.
        Try
            Using da As New MySqlDataAdapter(strSql, mysqlConn)
                da.Fill(GetItemListerforTransfer)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemListerforTransfer")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Returns the company's quality_subtransaction rows with a non-zero ClosingStock, including
    ''' negative ones, ordered by TrnasID. It always opens and disposes its own connection.
    ''' </summary>
    Public Function GetItemSub(ByVal CompanyID As Integer) As DataTable
        GetItemSub = New DataTable
        Dim strSql As String = "SELECT * FROM quality_subtransaction WHERE CompanyID =" & CompanyID & " And ClosingStock<>0 ORDER BY TrnasID;"
        Try
            ' The local connection is disposed by Using on both success and failure.
            Using mysqlConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetItemSub)
                End Using
            End Using
        Catch ex As System.Exception
            Exceptions(ex.Message, "GetItemSub")
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Gets one account's address joined to its city and state names. LEFT JOINs keep the account
    ''' even when CityCode or AcState matches nothing, and the names come back null in that case.
    ''' With ForBill the row also carries every accountmaster column plus the bill aliases NAME,
    ''' ADD1 to ADD3, GST, CST, CITY, STATE and CITYSTATE. An unknown mAccountID gives an empty
    ''' table.
    ''' </summary>
    Public Function GetAccountAddress(ByVal mAccountID As Integer, Optional ByVal ForBill _
        As Boolean = False, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        GetAccountAddress = New DataSet
        Dim strSql As String = ""

        If ForBill = False Then
            strSql = "SELECT accountmaster.AcFlatNo AS AcFlatNo, accountmaster.AcStreetRd AS" & _
                " AcStreetRd, accountmaster.AcOthers AS AcOthers, citymaster.CityName AS CityName," & _
                "statemaster.StName AS StName FROM accountmaster LEFT OUTER JOIN citymaster ON " & _
                "(accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON " & _
                "(accountmaster.AcState = statemaster.TrnasID) WHERE  (accountmaster.TrnasID =" & mAccountID & "); "
        Else
            ' MySQL CONCAT returns null if any argument is null, so an account with a city but no
            ' matching state gets a null CITYSTATE rather than just the city name.
            strSql = "SELECT accountmaster.*,accountmaster.AcName AS NAME, accountmaster.AcFlatNo AS ADD1, accountmaster.AcStreetRd AS" & _
                " ADD2, accountmaster.AcOthers AS ADD3, accountmaster.AcGSTTIN AS GST,accountmaster.AcCSTTIN AS CST, citymaster.CityName AS" & _
                " CITY,statemaster.StName AS STATE , " & _
                "concat(citymaster.CityName, ' ',statemaster.StName) as CITYSTATE FROM accountmaster LEFT OUTER JOIN citymaster ON " & _
                "(accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON " & _
                "(accountmaster.AcState = statemaster.TrnasID) WHERE  (accountmaster.TrnasID =" & mAccountID & "); "
        End If

        Try
            ' The connection handling is the same as in GetItemDesignLister: a caller's connection
            ' is used as given, otherwise a local one is opened and disposed.
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetAccountAddress)
                End Using
            Else
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using da As New MySqlDataAdapter(strSql, localConn)
                        da.Fill(GetAccountAddress)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountAddress")
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Finds accounts linked to the company through imp_acctrans whose name starts with the typed
    ''' text, ordered by city. For example, "ra" becomes the pattern "ra%". The INNER JOIN drops
    ''' accounts with no imp_acctrans row for CompanyID, and it repeats an account once per matching
    ''' imp_acctrans row.
    ''' </summary>
    Public Function GetAccountMasterAutoComplate(ByVal AccountName As String, ByVal CompanyID As Integer) As DataSet
        GetAccountMasterAutoComplate = New DataSet
        ' Single quotes are removed before the search, so a typed name with an apostrophe no
        ' longer matches stored names that contain one.
        AccountName = Replace(AccountName, "'", "")
        Dim strSql As String = "SELECT accountmaster.TrnasID,accountmaster.AcName, accountmaster.AcFlatNo,accountmaster.AcStreetRd," & _
                               " accountmaster.AcOthers,citymaster.CityName,statemaster.StName,accountmaster.AcPAN FROM" & _
                               " accountmaster LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID)" & _
                               " LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID)" & _
                               " INNER JOIN `imp_acctrans` ON (accountmaster.TrnasID = `imp_acctrans`.AccID)" & _
                               " WHERE accountmaster.AcName LIKE @AccountName AND `imp_acctrans`.CompanyID =" & CompanyID & _
                               " ORDER BY citymaster.CityName;"
        Try
            Using mysqlConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()

                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    ' The name is bound as a parameter, and "%" is appended after it to make this
                    ' a prefix match. Any % or _ the user types are still LIKE wildcards, because
                    ' they are not escaped.
                    da.SelectCommand.Parameters.AddWithValue("@AccountName", AccountName & "%")
                    da.Fill(GetAccountMasterAutoComplate)

                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountMasterAutoComplate")
        Finally


        End Try
    End Function
    ''' <summary>
    ''' Returns account groups, either all of them or only those with AcGpType 3 when
    ''' BalanceSheetOnly is set. A call with no arguments or with a connection first binds to this
    ''' overload, and a call with an Integer first binds to the one below.
    ''' </summary>
    Public Function GetAccountGroup(Optional ByVal mysqlConn As MySqlConnection = Nothing,Optional BalanceSheetOnly As Boolean=False) As DataSet
        GetAccountGroup = New DataSet
        Dim strSql As String = "SELECT * FROM acgroupmaster;"
        Try
            ' The WHERE choice is made inside the Try and replaces the initial text in both
            ' branches.
            If BalanceSheetOnly Then
                strSql = "SELECT * FROM acgroupmaster where (AcGpType=3);"
            Else
                strSql = "SELECT * FROM acgroupmaster;"
            End If
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetAccountGroup)
                End Using
            Else
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()

                    Using da As New MySqlDataAdapter(strSql, localConn)
                        da.Fill(GetAccountGroup)

                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The "Constructor 1" and "Constructor 2" labels tell the two overloads apart in the
            ' error report.
            Exceptions(ex.Message, "GetAccountGroup : Constructor 1")
        Finally


        End Try
    End Function
    ''' <summary>
    ''' Returns the groups whose AcGpType equals AcType. An AcType that matches nothing gives an
    ''' empty table, not an error.
    ''' </summary>
    Public Function GetAccountGroup(ByVal AcType As Integer, Optional ByVal mysqlConn _
        As MySqlConnection = Nothing) As DataSet
        GetAccountGroup = New DataSet
        Dim strSql As String = "SELECT * FROM acgroupmaster WHERE AcGpType=" & AcType & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetAccountGroup)
                End Using
            Else
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()

                    Using da As New MySqlDataAdapter(strSql, localConn)
                        da.Fill(GetAccountGroup)

                    End Using
                End Using

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountGroup : Constructor 2")
        Finally


        End Try
    End Function
    ''' <summary>
    ''' Builds one string of nine values for the account, each followed by ";", in this fixed order:
    ''' transporter, haste, area name, person, actds, acsdays, transporter id, haste id, acdhara.
    ''' Callers that split on ";" rely on this order. A value that itself holds ";" shifts every
    ''' later position. If no row matches, the result is "". If more than one row matched, their
    ''' values would be appended one after another.
    ''' </summary>
    Public Function GetAccountMiscInfo(ByVal mAccountID As Integer, ByVal CompanyID As  _
        Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        GetAccountMiscInfo = ""

        ' Declared outside the Using blocks so that Finally can close the reader on either path,
        ' including after an exception.
        Dim dr As MySqlDataReader = Nothing
        ' The first three columns use IFNULL with space(1), so a missing transporter, haste or
        ' area comes back as a single space rather than null. An account with no transporter, for
        ' example, starts with " ;".
        Dim strSql As String = "select ifnull(transportermaster.trnsname,space(1)) as" & _
            " transporter,ifnull(hastemaster.hastedesc,space(1)) as haste,ifnull(areamaster.areaname,space(1)) as" & _
            " areaname,accountmaster.acperson as person, accountmaster.actds,accountmaster.percentage as acsdays," & _
            "transportermaster.trnasid as trsprttransid,hastemaster.trnasid as hastetransid, accountmaster.acdhara" & _
            " from accountmaster left outer join areamaster on (accountmaster.areacode = areamaster.trnasid) left" & _
            " outer join transportermaster on (accountmaster.trnsprtrcode = transportermaster.trnasid) left outer join" & _
            " hastemaster on (accountmaster.hastecode = hastemaster.trnasid) where accountmaster.trnasid= " & mAccountID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using cmd As New MySqlCommand(strSql, mysqlConn)
                    ' The reader is not inside a Using, so it stays open on the caller's
                    ' connection until Finally closes it.
                    dr = cmd.ExecuteReader()
                    If dr.HasRows Then
                        While dr.Read()
                            ' IsDBNull uses column positions, so these checks rely on the SELECT
                            ' order, 0 for transporter through 8 for acdhara. Reordering the
                            ' SELECT changes which field each check tests.
                            If dr.IsDBNull(0) = False Then
                                ' GetString takes the column name, and the reader's name lookup
                                ' also finds the lower-case aliases in the SELECT.
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Transporter") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                            End If
                            If dr.IsDBNull(1) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Haste") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                            End If
                            If dr.IsDBNull(2) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AreaName") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                            End If
                            If dr.IsDBNull(3) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Person") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                            End If
                            If dr.IsDBNull(4) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcTDS") & ";"
                            Else
                                ' From here on a null writes 0 instead of an empty field, so
                                ' callers can parse positions 5 to 9 as numbers. For example, a
                                ' null actds and acsdays give "0;0;".
                                GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                            End If
                            If dr.IsDBNull(5) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcSDays") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                            End If
                            If dr.IsDBNull(6) = False Then
                                ' The transporter and haste ids come from the joined tables, so
                                ' they are null and written as 0 when the account's code matches
                                ' no master row.
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("TrsprtTransID") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                            End If
                            If dr.IsDBNull(7) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("HasteTransID") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                            End If
                            If dr.IsDBNull(8) = False Then
                                GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcDHARA") & ";"
                            Else
                                GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                            End If
                        End While
                    End If

                End Using
            Else
                ' Same reading as above, but on a connection opened here and disposed at the end
                ' of the Using.
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using cmd As New MySqlCommand(strSql, localConn)
                        dr = cmd.ExecuteReader()
                        If dr.HasRows Then
                            While dr.Read()
                                If dr.IsDBNull(0) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Transporter") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                                End If
                                If dr.IsDBNull(1) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Haste") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                                End If
                                If dr.IsDBNull(2) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AreaName") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                                End If
                                If dr.IsDBNull(3) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("Person") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & "" & ";"
                                End If
                                If dr.IsDBNull(4) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcTDS") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                                End If
                                If dr.IsDBNull(5) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcSDays") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                                End If
                                If dr.IsDBNull(6) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("TrsprtTransID") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                                End If
                                If dr.IsDBNull(7) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("HasteTransID") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                                End If
                                If dr.IsDBNull(8) = False Then
                                    GetAccountMiscInfo = GetAccountMiscInfo & dr.GetString("AcDHARA") & ";"
                                Else
                                    GetAccountMiscInfo = GetAccountMiscInfo & 0 & ";"
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If


        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountMiscInfo")
        Finally
            ' MySqlConnection allows one open reader at a time, so a caller's connection cannot
            ' run another command until this reader is closed.
            If Not IsNothing(dr) Then dr.Close()

        End Try
    End Function
    ''' <summary>
    ''' Returns the add-less definitions in ShowOrder order, limited to rows with AcTrnasID above 0
    ''' when ConnectedAccountOnly is set. The connection handling is the same as in the other
    ''' methods that take an optional connection.
    ''' </summary>
    Public Function GetAddLessDescriptionInfo(ByVal CompanyID As Integer, Optional ByVal _
        ConnectedAccountOnly As Boolean = False, Optional ByVal mysqlConn As MySqlConnection =  _
        Nothing) As DataSet
        GetAddLessDescriptionInfo = New DataSet
        Dim strSql As String = ""
        ' Both queries return the same columns, so callers can read the result the same way
        ' whichever filter was used.
        If ConnectedAccountOnly = False Then

            strSql = "SELECT `addless_master`.TrnasID, `addless_master`.ALDescptn," & _
                " `addless_master`.RateAmount, `addless_master`.ALOutput, `addless_master`.ALBehavior," & _
                " `addless_master`.AcTrnasID, `addless_master`.ALRemark, `addless_master`.ALAcPosting," & _
                " `addless_master`.ALCalWithBillAmt, `addless_master`.ALFormula, `addless_master`.ALSourceVal,`addless_master`.ShowOrder" & _
                " FROM `addless_master` ORDER BY `addless_master`.ShowOrder;"



        Else

            strSql = "SELECT `addless_master`.TrnasID, `addless_master`.ALDescptn," & _
                " `addless_master`.RateAmount, `addless_master`.ALOutput, `addless_master`.ALBehavior," & _
                " `addless_master`.AcTrnasID, `addless_master`.ALRemark, `addless_master`.ALAcPosting," & _
                " `addless_master`.ALCalWithBillAmt, `addless_master`.ALFormula, `addless_master`.ALSourceVal,`addless_master`.ShowOrder" & _
                " FROM `addless_master` WHERE AcTrnasID > 0 ORDER BY `addless_master`.ShowOrder;"
        End If

        Try
            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strSql, mysqlConn)
                    da.Fill(GetAddLessDescriptionInfo)

                End Using
            Else
                Using localConn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using da As New MySqlDataAdapter(strSql, localConn)
                        da.Fill(GetAddLessDescriptionInfo)
                    End Using
                End Using

            End If

        Catch ex As Exception
            ' The DataSet returned after a failure holds whatever the adapter had filled before
            ' the error, possibly nothing.
            Exceptions(ex.Message, "GetAddLessDescriptionInfo : Constructor 1")
        Finally
        End Try
    End Function


#End Region

End Class
