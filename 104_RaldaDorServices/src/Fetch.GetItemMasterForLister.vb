' Builds and runs one MySQL query that lists item master rows, with sale rate, tax percentage and
' stock, for an item picker in invoice entry. The query text is chosen from three inputs: whether
' barcode mode is on, the rate-level mode (ITEMWISE, PARTYWISE or anything else), and, in the
' non-barcode default mode, the first character of the search text. The tax rate for the invoice
' date is looked up once and then placed in every query variant. The chosen SQL is filled into a
' DataSet through the caller's connection or a new one, and any query failure is routed to the
' shared exception handler instead of being thrown.
Imports GARRETRA.Models
Imports WIS.Global
Imports WIS.ERRORHANDLER


Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Returns a DataSet whose single table is filled by the adapter, so its columns follow the
    ''' chosen SQL. Most branches share aliases such as Code, ItemName, SaleRate, PurcRate, VATPerc,
    ''' Stock and TrnasID, so a consumer can read them by name, but column order differs between
    ''' branches. Rows come out ordered by ItemName when barcode mode is off and by Code when it is
    ''' on. The plain name-search branch also returns an extra purchrate column.
    ''' </summary>
    Public Function GetItemMasterForLister(ByVal CompanyID As Integer, ByVal InvoiceDate As String,
                                           Optional ByVal BarCodeEnabled As Boolean = False, Optional ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection = Nothing,
                                           Optional ByVal ShowGpWithItmName As Boolean = False, Optional pEnblRateLevel As String = "", Optional pRateLevel As String = "", Optional ByVal SearchText As String = "") As DataSet
        ' Created before the query runs and returned even when the query fails, so on error the
        ' caller gets a DataSet with no tables rather than an exception.
        Dim dsResult As New DataSet
        Dim SqlCmdTxt As String = ""
        ' Parsed outside the Try block, so an InvoiceDate that Date.Parse cannot read throws to
        ' the caller and never reaches the Exceptions handler.
        Dim TotalStockDtTm As Date = Date.Parse(InvoiceDate)
        ' The returned rate decides how VATPerc is produced in every branch. When it is 0, each
        ' row keeps its own itemmaster.ItemVatPer. Otherwise the number is written into the SQL as
        ' a constant, so a rate of 18 becomes "18 AS VATPerc" for every item. The same connection
        ' argument, which may be Nothing, is passed through.
        Dim VatPer As Double = GetGSTChangedRate(TotalStockDtTm, mysqlConn)
        ' Non-barcode mode: SaleRate, ItemName and similar columns feed the search list. The
        ' ITEMWISE and PARTYWISE variants return every item, and only the default mode filters by
        ' SearchText.
        If BarCodeEnabled = False Then
            ' The comparison ignores case, so "itemwise" also matches. ToUpper is called on
            ' pEnblRateLevel without a check, so the argument must not be Nothing.
            If pEnblRateLevel.ToUpper = "ITEMWISE" Then
                ' The LEFT JOIN keeps items that have no item_rlvl row for the requested level.
                ' For those items the IFNULL calls fall back to itemmaster's name, sale rate and
                ' PER, and MRP becomes 0. @RateLevel is compared with LIKE, so any % or _ in
                ' pRateLevel acts as a wildcard. GROUP BY TrnasID folds the extra rows produced by
                ' the btrans join back to one row per item, and Stock is the summed purchase
                ' quantity minus the summed sale quantity for this company.
                SqlCmdTxt = "Select itemmaster.itcode AS Code,IFNULL(`item_rlvl`.SCREEN,`itemmaster`.ITEMNAME) AS ItemName," &
                    "itemmaster.ITEMDESC AS DESC2, IFNULL(`item_rlvl`.`RATE`,`itemmaster`.ItemSaleRate) AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) as Cut, IFNULL(`item_rlvl`.`MRP`,0) AS MRP,IFNULL(`item_rlvl`.`PER`,`itemmaster`.PER) AS PER,itemmaster.pack,itemmaster.ItemDesc AS Description, " &
                    "itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT," &
            IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc, " &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, " &
                    "itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                    "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) AS Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL," &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "left join `item_rlvl` on (`itemmaster`.trnasid = `item_rlvl`.itemcode And item_rlvl.`rlevel` Like @RateLevel) " &
                    "left join btrans on (btrans.ITEMCODE=itemmaster.TrnasID AND btrans.COMPANYID =" & CompanyID & ")" &
                    "GROUP BY itemmaster.TrnasID ORDER BY ItemName;"
            ElseIf pEnblRateLevel.ToUpper = "PARTYWISE" Then
                ' Val reads only the leading number, so an empty or non-numeric pRateLevel such as
                ' "" or "A1" gives 0 and selects the default sale rate branch.
                If Val(pRateLevel) = 0 Then
                    ' The default party rate uses itemmaster.ItemSaleRate directly. MRP is always
                    ' 0 here, and items with no btrans rows get Stock 0 through ifnull.
                    SqlCmdTxt = "Select itemmaster.itcode AS Code,itemmaster.ITEMNAME AS ItemName,itemmaster.ITEMDESC AS DESC2, " &
                "itemmaster.ItemSaleRate AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) as Cut, 0 AS MRP,itemmaster.PER AS PER,itemmaster.pack,itemmaster.ItemDesc AS Description, itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT," &
                IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,0 As OpeningStock, " &
                "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) As Stock,0 As Balance,itemmaster.RETAIL_RATE," &
                "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL," &
                "itemmaster.desg,itemmaster.qname,itemmaster.gpname As grpname,itemmaster.image As design_img,itemmaster.GST_SGR," &
                "itemmaster.COMPANYID As CCD,itemmaster.ENABLE_VAT " &
                "FROM itemmaster " &
                "left join btrans On (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                "GROUP BY itemmaster.TrnasID ORDER BY ItemName;"

                Else
                    ' The level number picks one of the RL_ columns by name. For example,
                    ' pRateLevel "3" gives Val 3, which is formatted "00" and becomes
                    ' itemmaster.RL_03, while "12" gives RL_12. Because the column name is built
                    ' from a Double, a value like "3.7" is rounded to RL_04, and the column must
                    ' exist in itemmaster or the query fails.
                    SqlCmdTxt = "Select itemmaster.itcode As Code,itemmaster.ITEMNAME As ItemName,itemmaster.ITEMDESC As DESC2, itemmaster.RL_" & Val(pRateLevel).ToString("00") & " As SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) As Cut, 0 As MRP,itemmaster.PER As PER,itemmaster.pack,itemmaster.ItemDesc As Description, itemmaster.GpName As GroupID,itemmaster.RateIncOfVAT," &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,0 As OpeningStock, " &
                    "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) As Stock,0 As Balance,itemmaster.RETAIL_RATE," &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname As grpname,itemmaster.image As design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID As CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "left join btrans On (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                    "GROUP BY itemmaster.TrnasID ORDER BY ItemName;"
                End If
            Else
                ' In the default mode the first character of SearchText selects how it is matched:
                ' a leading comma searches by item code, a leading asterisk searches anywhere in
                ' the name, and anything else searches by name prefix.
                If Mid(SearchText, 1, 1) = "," Then
                    ' Code-prefix search. REPLACE removes every comma from the parameter, so
                    ' ",AB1" matches codes that start with "AB1". This variant has no btrans join
                    ' and no GROUP BY, so Stock is always the constant 0, and rows are ordered by
                    ' ITCODE. With ShowGpWithItmName on, the group name is appended after "  # "
                    ' unless GpName is blank after trimming.
                    SqlCmdTxt = "Select " & IIf(ShowGpWithItmName, "(Case When trim(itemmaster.GpName)='' then itemmaster.ItemName else CONCAT(itemmaster.ItemName,'  # ',itemmaster.GpName) end)", "itemmaster.ItemName") & " AS ItemName, " &
                        "itemmaster.itcode AS Code,ifnull(itemmaster.ItemRate,0) AS PurcRate,itemmaster.ITEMDESC AS DESC2, " &
                        "ifnull(itemmaster.ItemSaleRate,0) AS SaleRate,ifnull(itemmaster.Cut,0) as Cut,0 AS MRP,itemmaster.PER,itemmaster.pack, " &
                        "itemmaster.ItemDesc AS Description,itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT, " &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                        "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE, " &
                        "itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND, " &
                        "itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                        "0 AS Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                        "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                        "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                        "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                        "from itemmaster " &
                        "where (itemmaster.ITCODE Like CONCAT(REPLACE(@SearchText, ',', ''),'%')) ORDER BY itemmaster.ITCODE;"

                ElseIf Mid(SearchText, 1, 1) = "*" Then
                    ' Contains search on the item name. REPLACE strips every asterisk, so "*shirt"
                    ' becomes the pattern %shirt% and also matches names where "shirt" appears in
                    ' the middle. Stock is summed from btrans for this company, and items with no
                    ' movements get Stock 0.
                    SqlCmdTxt = "Select " & IIf(ShowGpWithItmName, "(case when trim(itemmaster.GpName)='' then itemmaster.ItemName else CONCAT(itemmaster.ItemName,'  # ',itemmaster.GpName) end)", "itemmaster.ItemName") & " AS ItemName, " &
                            "itemmaster.itcode AS Code,ifnull(itemmaster.ItemRate,0) AS PurcRate,itemmaster.ITEMDESC AS DESC2, " &
                            "ifnull(itemmaster.ItemSaleRate,0) AS SaleRate,ifnull(itemmaster.Cut,0) as Cut,0 AS MRP,itemmaster.PER,itemmaster.pack, " &
                            "itemmaster.ItemDesc AS Description,itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT, " &
                        IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                           "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE, " &
                            "itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND, " &
                           "itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                            "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) as Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                            "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                            "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                            "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                            "FROM itemmaster " &
                            "left join btrans on (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                            "where (itemmaster.ItemName Like CONCAT('%',REPLACE(@SearchText, '*', ''),'%')) GROUP BY itemmaster.TrnasID ORDER BY itemmaster.ItemName;"

                Else

                    ' Prefix search on the item name. An empty SearchText yields the pattern '%',
                    ' which lists every item. Any % or _ typed by the user is passed into LIKE
                    ' unchanged and acts as a wildcard.
                    SqlCmdTxt = "Select " & IIf(ShowGpWithItmName, "(case when trim(itemmaster.GpName)='' then itemmaster.ItemName else CONCAT(itemmaster.ItemName,'  # ',itemmaster.GpName) end)", "itemmaster.ItemName") & " AS ItemName, " &
                            "itemmaster.itcode AS Code,ifnull(itemmaster.ItemRate,0) AS PurcRate,itemmaster.ITEMDESC AS DESC2, " &
                            "ifnull(itemmaster.ItemSaleRate,0) AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as purchrate,ifnull(itemmaster.Cut,0) as Cut,0 AS MRP,itemmaster.PER,itemmaster.pack, " &
                            "itemmaster.ItemDesc AS Description,itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT, " &
                       IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                           "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE, " &
                            "itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND, " &
                           "itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                            "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) as Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                            "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                            "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                            "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                            "FROM itemmaster " &
                            "left join btrans on (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ") " &
                            "where (itemmaster.ItemName Like CONCAT(@SearchText,'%')) GROUP BY itemmaster.TrnasID ORDER BY itemmaster.ItemName;"

                End If

            End If

        Else
            ' Barcode mode: the same rate-level modes as above, but every variant lists all items
            ' without a search filter and is ordered by Code.
            If pEnblRateLevel.ToUpper = "ITEMWISE" Then
                ' Unlike the non-barcode ITEMWISE query, this one uses an INNER JOIN, so items
                ' without an item_rlvl row matching @RateLevel are left out entirely. Stock
                ' figures come from item_stran (OPE_STOCK, CLO_STOCK, Balance) for CO_ID, not from
                ' summed btrans rows, so an item with no item_stran row returns NULL for all
                ' three. Description carries the matched RLEVEL instead of ItemDesc.
                SqlCmdTxt = "Select itemmaster.itcode AS Code,IFNULL(`item_rlvl`.SCREEN,`itemmaster`.ITEMNAME) AS ItemName, " &
                    "IFNULL(`item_rlvl`.`RATE`,`itemmaster`.ItemSaleRate) AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) as Cut, IFNULL(`item_rlvl`.`MRP`,0) AS MRP,IFNULL(`item_rlvl`.`PER`,`itemmaster`.PER) AS PER,itemmaster.pack,item_rlvl.`RLEVEL` AS Description, " &
                    "itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT," &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                    "itemmaster.ITEMDESC AS DESC2, " &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, " &
                    "itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,item_stran.OPE_STOCK AS OpeningStock, " &
                    "item_stran.CLO_STOCK AS Stock,item_stran.Balance AS Balance,itemmaster.RETAIL_RATE, " &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "INNER JOIN `item_rlvl` ON (`itemmaster`.TRNASID = `item_rlvl`.ITEMCODE And item_rlvl.`RLEVEL` Like @RateLevel) " &
                    "LEFT join item_stran on (item_stran.ITEMCODE = itemmaster.TrnasID) AND (item_stran.CO_ID =" & CompanyID & ") " &
                    "GROUP BY itemmaster.TrnasID ORDER BY Code;"
            ElseIf pEnblRateLevel.ToUpper = "PARTYWISE" Then
                ' Same Val rule as the non-barcode branch: a zero or non-numeric level falls back
                ' to ItemSaleRate.
                If Val(pRateLevel) = 0 Then
                    SqlCmdTxt = "Select itemmaster.itcode AS Code,itemmaster.ITEMNAME AS ItemName, itemmaster.ItemSaleRate AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) as Cut,itemmaster.ITEMDESC AS DESC2, 0 AS MRP,itemmaster.PER AS PER,itemmaster.pack,itemmaster.ItemDesc AS Description, itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT," &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, " &
                    "itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                    "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) AS Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "left join btrans on (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                    "GROUP BY itemmaster.TrnasID ORDER BY Code;"
                Else
                    ' Builds the RL_ column name in the same way as the non-barcode PARTYWISE
                    ' query, e.g. "5" reads itemmaster.RL_05.
                    SqlCmdTxt = "Select itemmaster.itcode AS Code,itemmaster.ITEMNAME AS ItemName, itemmaster.RL_" & Val(pRateLevel).ToString("00") & " AS SaleRate,ifnull(itemmaster.ITEMRATE,0) as PurcRate,ifnull(itemmaster.Cut,0) as Cut, 0 AS MRP,itemmaster.PER AS PER,itemmaster.pack,itemmaster.ItemDesc AS Description,itemmaster.ITEMDESC AS DESC2, itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT," &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc," &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID, " &
                    "itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,0 As OpeningStock, " &
                    "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) As Stock,0 As Balance,itemmaster.RETAIL_RATE," &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname As grpname,itemmaster.image As design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID As CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "left join btrans On (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                    "GROUP BY itemmaster.TrnasID ORDER BY Code;"
                End If
            Else
                ' Lists every item with the optional group suffix. Stock is not wrapped in ifnull
                ' here, so an item with no btrans rows for this company gets NULL rather than 0 in
                ' Stock.
                SqlCmdTxt = "Select " & IIf(ShowGpWithItmName, "(Case When trim(itemmaster.GpName)='' then itemmaster.ItemName else CONCAT(itemmaster.ItemName,'  # ',itemmaster.GpName) end)", "itemmaster.ItemName") & " AS ItemName," &
                    "itemmaster.itcode AS Code,ifnull(itemmaster.ItemRate,0) AS PurcRate,itemmaster.ITEMDESC AS DESC2, " &
                    "ifnull(itemmaster.ItemSaleRate,0) AS SaleRate,ifnull(itemmaster.Cut,0) as Cut,0 AS MRP,itemmaster.PER,itemmaster.pack, " &
                    "itemmaster.ItemDesc AS Description,itemmaster.GpName AS GroupID,itemmaster.RateIncOfVAT, " &
                    IIf(VatPer = 0, "itemmaster.ItemVatPer", VatPer.ToString()) & " AS VATPerc, " &
                    "itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE, " &
                    "itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND, " &
                    "itemmaster.CAL_BILL_AMT,itemmaster.POST,0 AS OpeningStock, " &
                    "(sum(btrans.pqty)-sum(btrans.sqty)) AS Stock,0 AS Balance,itemmaster.RETAIL_RATE," &
                    "itemmaster.WIDTH,itemmaster.LENGTHS,itemmaster.SIZES,itemmaster.COLOUR,itemmaster.BRAND,itemmaster.MTRDTAIL, " &
                    "itemmaster.desg,itemmaster.qname,itemmaster.gpname as grpname,itemmaster.image as design_img,itemmaster.GST_SGR," &
                    "itemmaster.COMPANYID AS CCD,itemmaster.ENABLE_VAT " &
                    "FROM itemmaster " &
                    "left join btrans on (btrans.ITEMCODE=itemmaster.TrnasID And btrans.COMPANYID =" & CompanyID & ")" &
                    "GROUP BY itemmaster.TrnasID ORDER BY Code;"
            End If
        End If
        ' Any error from opening the connection or running the query is caught here, including a
        ' missing RL_ column or bad SQL text.
        Try
            ' When the caller passes a connection, it is used as given and its lifetime stays with
            ' the caller. Fill opens a closed connection for the duration of the call and returns
            ' it to its earlier state.
            If IsNothing(mysqlConn) = False Then
                Using _mySqlDtAdp As New MySql.Data.MySqlClient.MySqlDataAdapter(SqlCmdTxt, mysqlConn)
                    ' Both parameters are bound for every variant, whichever of them the chosen
                    ' SQL refers to. If() turns Nothing into an empty string, so a missing rate
                    ' level or search text is sent as ''.
                    _mySqlDtAdp.SelectCommand.Parameters.AddWithValue("@RateLevel", If(pRateLevel, ""))
                    _mySqlDtAdp.SelectCommand.Parameters.AddWithValue("@SearchText", If(SearchText, ""))
                    ' Fill adds one table, named "Table", to dsResult, holding the rows of the
                    ' single SELECT.
                    _mySqlDtAdp.Fill(dsResult)
                End Using
            Else
                ' Without a caller connection, a new one is built from dbConnBuildr's connection
                ' string, opened explicitly, and disposed when the Using block ends, even if Fill
                ' throws.
                Using conn As New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
                    conn.Open()
                    Using _mySqlDtAdp As New MySql.Data.MySqlClient.MySqlDataAdapter(SqlCmdTxt, conn)
                        _mySqlDtAdp.SelectCommand.Parameters.AddWithValue("@RateLevel", If(pRateLevel, ""))
                        _mySqlDtAdp.SelectCommand.Parameters.AddWithValue("@SearchText", If(SearchText, ""))
                        ' Same parameter binding and fill as the caller-connection path.
                        _mySqlDtAdp.Fill(dsResult)
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Only the exception message and this method's name are passed on; the stack trace is
            ' lost, and execution continues to the return.
            Exceptions(ex.Message, "GetItemMasterForLister")
        End Try
        ' On success this holds one table; after a caught error it holds none, so callers should
        ' check Tables.Count before reading Tables(0).
        Return dsResult
    End Function
End Class
