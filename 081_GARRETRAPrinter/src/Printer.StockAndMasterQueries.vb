' Loads the data tables behind a set of printed reports from a MySQL database for the Printer
' class. The reports cover TDS, agency dispatch, design stock, yarn production, VAT, order stock
' and master lists. Each function builds a MySqlDataAdapter on the shared connection _CONN, fills
' a freshly named DataTable and returns it. Most call stored procedures; the item code list,
' labels and plain design stock use SQL text. Filters, period, title and having clauses all come
' from the _ReportParam fields, so those must be set before a function is called. Errors are not
' rethrown: each function shows the exception text in a message box tagged with its own name and
' returns whatever the table holds, often nothing.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraPrintingLinks
Imports System.Windows.Forms
Imports System.Linq

Partial Public Class Printer

    ''' <summary>
    ''' Runs the TDS_REGTR procedure with the shared where, period, title and having values plus two
    ''' PAN type codes. The returned table is named TDSREG, which is how a bound report can find it.
    ''' </summary>
    Private Function GetTDSRegister() As DataTable
        Dim dtbREG As New DataTable("TDSREG")
        Try
            Using dadREG As New MySqlDataAdapter("TDS_REGTR", _CONN)
                ' The command timeout is set equal to the connection's connect timeout in seconds,
                ' and every function below repeats this, so one connection setting governs both
                ' limits.
                dadREG.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadREG.SelectCommand.CommandType = CommandType.StoredProcedure
                dadREG.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                dadREG.SelectCommand.Parameters.AddWithValue("pST_PERIOD", _ReportParamPeriod)
                dadREG.SelectCommand.Parameters.AddWithValue("pTITLE", _ReportParamTitle)
                dadREG.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                ' The PAN codes are passed as text that already carries SQL quotes. With the
                ' firm-as-company option on, companies get 'C' and firms get 'F'. With it off,
                ' both parameters get 'C', so firm PANs are grouped under the company code.
                If _ReportParam_TDSREG_FirmAsCompany Then
                    dadREG.SelectCommand.Parameters.AddWithValue("pPAN4COM", "'C'")
                    dadREG.SelectCommand.Parameters.AddWithValue("pPAN4FIRM", "'F'")
                Else
                    dadREG.SelectCommand.Parameters.AddWithValue("pPAN4COM", "'C'")
                    dadREG.SelectCommand.Parameters.AddWithValue("pPAN4FIRM", "'C'")
                End If
                ' Fill opens _CONN if it is closed and restores its earlier state afterwards, so
                ' callers need not open the connection first.
                dadREG.Fill(dtbREG)
            End Using
        Catch ex As Exception
            ' Failures end here instead of propagating. The caller still receives the table, empty
            ' or partly filled, and cannot tell a failed query from a period with no data.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTDSRegister]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbREG
    End Function

    ''' <summary>
    ''' Calls AG_RG_REPORT with where, period and title only; no having clause is passed for this
    ''' report.
    ''' </summary>
    Private Function GetAGRGDispatch() As DataTable
        Dim dtbAGRG As New DataTable("AGRGDISP")
        Try
            Using dadAGRG As New MySqlDataAdapter("AG_RG_REPORT", _CONN)
                dadAGRG.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadAGRG.SelectCommand.CommandType = CommandType.StoredProcedure
                dadAGRG.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadAGRG.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadAGRG.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadAGRG.Fill(dtbAGRG)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAGRGDispatch]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbAGRG
    End Function

    ''' <summary>
    ''' Fills the AGRGPPEND table from one of two procedures chosen by the direct-paid flag.
    ''' </summary>
    Private Function GetAGRGPaidPending() As DataTable
        Dim dtbAGRGPPEND As New DataTable("AGRGPPEND")
        Try
            ' Both branches pass the same three parameters and fill the same table, so a report
            ' bound to AGRGPPEND must fit the columns of either procedure.
            If _ReportParam_AG_RG_Direct_paid Then
                Using dadAGRG As New MySqlDataAdapter("AG_RG_PAID_PENDING", _CONN)
                    dadAGRG.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    dadAGRG.SelectCommand.CommandType = CommandType.StoredProcedure
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                    dadAGRG.Fill(dtbAGRGPPEND)
                End Using
            Else
                Using dadAGRG As New MySqlDataAdapter("AG_RGDISPATCH", _CONN)
                    dadAGRG.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    dadAGRG.SelectCommand.CommandType = CommandType.StoredProcedure
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                    dadAGRG.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                    dadAGRG.Fill(dtbAGRGPPEND)
                End Using
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAGRGPaidPending]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbAGRGPPEND
    End Function

    ''' <summary>
    ''' Calls AG_RGDISPVHR with the where filter and title only, so the period field has no effect
    ''' on this voucher.
    ''' </summary>
    Private Function GetRGDispatchVoucher() As DataTable
        Dim dtbAGRG As New DataTable("AGRGDISPVH")
        Try
            Using dadAGRG As New MySqlDataAdapter("AG_RGDISPVHR", _CONN)
                dadAGRG.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadAGRG.SelectCommand.CommandType = CommandType.StoredProcedure
                dadAGRG.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadAGRG.SelectCommand.Parameters.AddWithValue("ST_TITLE", _ReportParamTitle)
                dadAGRG.Fill(dtbAGRG)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetRGDispatchVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbAGRG
    End Function

    ''' <summary>
    ''' Returns the distinct item codes in a column ICODE, either from btrans or, with the design
    ''' sub-list option, from item_sub_entry.
    ''' </summary>
    Private Function GetBtransCodeList() As DataTable
        Dim dtbItems As New DataTable("DSGMENUSTK")
        Dim pSQLString As String = ""
        Try
            If Not _ReportParamSearchDesignSubList Then
                If _ReportParamMenuTypes.Trim.Length > 0 Then
                    ' This overwrites the shared field with the full clause, so on entry it must
                    ' hold a bare comma list. For example, 1,3 becomes " and (billmaster.MenuType
                    ' in(1,3)) ". The field must be reset to a bare list before the next call.
                    _ReportParamMenuTypes = " and (billmaster.MenuType in(" & _ReportParamMenuTypes & ")) "
                End If
                ' _ReportParamWhere must begin the where clause, because the menu clause starts
                ' with "and". It must also end in a space when no menu types are set, because it
                ' is joined directly to "group by". lpad pads each code to 20 characters with
                ' zeros so numeric codes sort by value: "7" sorts before "12".
                pSQLString = "select btrans.ITCODE as ICODE from btrans left join billmaster on (billmaster.TrnasID=btrans.BILLTRANSID) left join designmaster on (designmaster.DESIGN=btrans.ITCODE)  " & _ReportParamWhere & _ReportParamMenuTypes & "group by btrans.ITCODE order by lpad(btrans.ITCODE,20,'0');"
                Using dadDGNMNU As New MySqlDataAdapter(pSQLString, _CONN)
                    dadDGNMNU.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    dadDGNMNU.Fill(dtbItems)
                End Using
            Else
                ' The sub-list path ignores the where filter and menu types and lists every item
                ' code present in item_sub_entry.
                pSQLString = "select itemcode as icode from item_sub_entry group by itemcode order by itemcode;"
                Using dadDGNMNU As New MySqlDataAdapter(pSQLString, _CONN)
                    dadDGNMNU.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    dadDGNMNU.Fill(dtbItems)
                End Using
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBtransCodeList]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbItems
    End Function

    ''' <summary>
    ''' Reads every column and row of lables_tran into a table named LABELS, with no filter applied.
    ''' </summary>
    Private Function GetLables() As DataTable
        Dim dtbItems As New DataTable("LABELS")
        Dim pSQLString As String = ""
        Try
            pSQLString = "select * from lables_tran;"
            Using dadDGNMNU As New MySqlDataAdapter(pSQLString, _CONN)
                dadDGNMNU.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadDGNMNU.Fill(dtbItems)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetLables]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbItems
    End Function

    ''' <summary>
    ''' Returns design stock totals per item code with an image path per row; with the design
    ''' sub-list option it calls DESIGN_SUB_LIST_STOCK instead and ignores pITCodes.
    ''' </summary>
    Private Function GetDesignMenuReport(ByVal pITCodes As String) As DataTable
        Dim dtbItems As New DataTable("DSGMENUSTK")
        Dim pSQLString As String = ""
        Dim APIs As New sysmanage.APIImplements
        Dim pShortFileName As String = ""
        Try
            If Not _ReportParamSearchDesignSubList Then
                ' An empty code list adds no filter. A quoted comma list such as 'A1','B2' becomes
                ' " and (btrans.itcode in ('A1','B2')) ", appended after the shared where clause.
                If pITCodes.Trim.Length = 0 Then
                    pITCodes = ""
                Else
                    pITCodes = " and (btrans.itcode in (" & pITCodes & ")) "
                End If
                ' Backslashes are doubled because MySQL string literals treat a backslash as an
                ' escape. A directory C:\App is sent as C:\\App and comes back in img_path as
                ' C:\App\images\designs\. Designs with no image fall back to default.png. Balances
                ' are inwards minus outwards: with ppcs summing to 10 and spcs to 4, bal_pcs is 6.
                ' The ifnull wrappers turn null sums into 0.
                pSQLString = "select @RepTitle as rep_title,@RepPeriod as rep_period,'" & My.Application.Info.DirectoryPath.Replace("\", "\\") & "\\images\\designs\\' as img_path,concat('" & APIs.GetShortPathName(My.Application.Info.DirectoryPath.Replace("\", "\\"), sysmanage.APIImplements.DirectoryPathLength.Len256) & "\\images\\designs\\',ifnull(designmaster.image,'default.png')) as imagefile,btrans.desc1 as itmname,btrans.itcode as desgno,ifnull(designmaster.image,'default.png') as img,ifnull(sum(btrans.spcs),0) as out_pcs,ifnull(sum(btrans.ppcs),0) as in_pcs,ifnull(sum(btrans.sqty),0) as out_qty,ifnull(sum(btrans.pqty),0) as in_qty,(ifnull(sum(btrans.ppcs),0)-ifnull(sum(btrans.spcs),0)) as bal_pcs,(ifnull(sum(btrans.pqty),0)-ifnull(sum(btrans.sqty),0)) as bal_qty from btrans left join billmaster on (billmaster.trnasid=btrans.billtransid)left join designmaster on (designmaster.design=btrans.itcode) " & _ReportParamWhere & pITCodes & "group by btrans.itcode " & _ReportParamHaving & " order by lpad(btrans.itcode,20,'0')"

                Using dadDGNMNU As New MySqlDataAdapter(pSQLString, _CONN)
                    dadDGNMNU.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    ' Title and period are bound as parameters, so they arrive as the same
                    ' constant rep_title and rep_period on every row.
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("@RepTitle", _ReportParamTitle)
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("@RepPeriod", _ReportParamPeriod)
                    dadDGNMNU.Fill(dtbItems)
                End Using
                ' Any row whose image file is not found on disk is pointed at default.png. The SQL
                ' column is named imagefile, and "IMAGEFILE" still finds it because DataTable
                ' column lookup ignores case when names are unique.
                For Each dRow As DataRow In dtbItems.Rows
                    If Not System.IO.File.Exists(CStr(dRow("IMAGEFILE"))) Then
                        ' Unlike the SQL text, this path is built in VB, where "\\" is not an
                        ' escape, so the doubled backslashes stay in the stored string.
                        pShortFileName = APIs.GetShortPathName(My.Application.Info.DirectoryPath.Replace("\", "\\"), sysmanage.APIImplements.DirectoryPathLength.Len256) & "\\images\\designs\\default.png"
                        dRow("IMAGEFILE") = pShortFileName
                    End If
                Next
                ' AcceptChanges marks the substituted rows as unchanged, so the table leaves here
                ' with no pending edits.
                dtbItems.AcceptChanges()
            Else
                ' The sub-list procedure also receives the having clause and the report file name
                ' in ST_FILE.
                Using dadDGNMNU As New MySqlDataAdapter("DESIGN_SUB_LIST_STOCK", _CONN)
                    dadDGNMNU.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    dadDGNMNU.SelectCommand.CommandType = CommandType.StoredProcedure
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                    dadDGNMNU.SelectCommand.Parameters.AddWithValue("ST_FILE", _ReportParamFileName)
                    dadDGNMNU.Fill(dtbItems)
                End Using
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDesignMenuReport]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Clears the API helper reference on every path, including after an error.
            APIs = Nothing
        End Try
        Return dtbItems
    End Function

    ''' <summary>
    ''' Calls YARN_PRODUCTION with the where filter only; period, title and having are not passed.
    ''' </summary>
    Private Function GetProductionYarn() As DataTable
        Dim dtbProd As New DataTable("PRODYARN")
        Try
            Using dadProd As New MySqlDataAdapter("YARN_PRODUCTION", _CONN)
                dadProd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadProd.SelectCommand.CommandType = CommandType.StoredProcedure
                dadProd.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadProd.Fill(dtbProd)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetProductionYarn]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbProd
    End Function

    ''' <summary>
    ''' Calls REP_YARN_PROD_LIST with where, period, title and having, filling the YRNPRODREP table.
    ''' </summary>
    Private Function GetYarnProductionReport() As DataTable
        Dim dtbProd As New DataTable("YRNPRODREP")
        Try
            Using dadProd As New MySqlDataAdapter("REP_YARN_PROD_LIST", _CONN)
                dadProd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadProd.SelectCommand.CommandType = CommandType.StoredProcedure
                dadProd.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                dadProd.Fill(dtbProd)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetYarnProductionReport]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbProd
    End Function

    ''' <summary>
    ''' Calls DATA_CHECK_ERROR with the where and having clauses only, under the parameter names
    ''' pWHERE and pHAVING.
    ''' </summary>
    Private Function GetDataCheckErrorReport() As DataTable
        Dim dtbProd As New DataTable("DATAERRORREP")
        Try
            Using dadProd As New MySqlDataAdapter("DATA_CHECK_ERROR", _CONN)
                dadProd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadProd.SelectCommand.CommandType = CommandType.StoredProcedure
                dadProd.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                dadProd.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                dadProd.Fill(dtbProd)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDataCheckErrorReport]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbProd
    End Function

    ''' <summary>
    ''' Calls VATFORM201 with where, period, title and having, filling the VAT201 table.
    ''' </summary>
    Private Function GetVAT201FormData() As DataTable
        Dim dtbProd As New DataTable("VAT201")
        Try
            Using dadProd As New MySqlDataAdapter("VATFORM201", _CONN)
                dadProd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadProd.SelectCommand.CommandType = CommandType.StoredProcedure
                dadProd.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadProd.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                dadProd.Fill(dtbProd)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetVAT201FormData]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbProd
    End Function

    ''' <summary>
    ''' Calls the DESIGNMST procedure. The shared group-by field is passed as st_in_where and the
    ''' order-by field as st_out_where, so callers must place those two filters in
    ''' _ReportParamGroupby and _ReportParamOrderby.
    ''' </summary>
    Private Function GetDesignMaster() As DataTable
        Dim dtbIms As New DataTable("DESIGNMST")
        Try
            Using dadIms As New MySqlDataAdapter("DESIGNMST", _CONN)
                dadIms.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadIms.SelectCommand.CommandType = CommandType.StoredProcedure
                dadIms.SelectCommand.Parameters.AddWithValue("st_where", _ReportParamWhere)
                dadIms.SelectCommand.Parameters.AddWithValue("st_in_where", _ReportParamGroupby)
                dadIms.SelectCommand.Parameters.AddWithValue("st_out_where", _ReportParamOrderby)
                dadIms.Fill(dtbIms)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDesignMaster]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbIms
    End Function

    ''' <summary>
    ''' Calls RETAIL_PARTY_ITM_STOCK, adding the selected companies as pCOIDS next to the usual
    ''' where, period, title and having values.
    ''' </summary>
    Private Function GetPartyItemStock() As DataTable
        Dim dtbIms As New DataTable("PARTYITMSTOCK")
        Try
            Using dadIms As New MySqlDataAdapter("RETAIL_PARTY_ITM_STOCK", _CONN)
                dadIms.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadIms.SelectCommand.CommandType = CommandType.StoredProcedure
                dadIms.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                dadIms.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                dadIms.SelectCommand.Parameters.AddWithValue("pREP_TITLE", _ReportParamTitle)
                dadIms.SelectCommand.Parameters.AddWithValue("pCOIDS", _ReportParamSelectedCompanies)
                dadIms.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                dadIms.Fill(dtbIms)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPartyItemStock]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbIms

    End Function


    ''' <summary>
    ''' Calls REP_PURCHASE_ORDER, passing _ReportParamChildTable as CHLD_TBLE along with the usual
    ''' filters.
    ''' </summary>
    Private Function GetPurchaseOrderStock() As DataTable
        Dim dtbIms As New DataTable("PURCHASEORDERSTOCK")
        Try
            Using dadIms As New MySqlDataAdapter("REP_PURCHASE_ORDER", _CONN)
                dadIms.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadIms.SelectCommand.CommandType = CommandType.StoredProcedure
                dadIms.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                dadIms.SelectCommand.Parameters.AddWithValue("CHLD_TBLE", _ReportParamChildTable)
                dadIms.Fill(dtbIms)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPurchaseOrderStock]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbIms

    End Function

    ''' <summary>
    ''' Calls REP_SALES_ORDER. Here the child table parameter is ST_CHILD_TBLE and takes its value
    ''' from _ReportParamJoins, not _ReportParamChildTable.
    ''' </summary>
    Private Function GetSalesOrderStock() As DataTable
        Dim dtbIms As New DataTable("SALESORDERSTOCK")
        Try
            Using dadIms As New MySqlDataAdapter("REP_SALES_ORDER", _CONN)
                dadIms.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadIms.SelectCommand.CommandType = CommandType.StoredProcedure
                dadIms.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                dadIms.SelectCommand.Parameters.AddWithValue("ST_CHILD_TBLE", _ReportParamJoins)
                dadIms.Fill(dtbIms)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSalesOrderStock]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbIms

    End Function

    ''' <summary>
    ''' Calls AG_CHECKLIST with where, period and title, filling AGCHKLST.
    ''' </summary>
    Private Function GetAgencyCheckList() As DataTable
        Dim dtbAGCHK As New DataTable("AGCHKLST")
        Try
            Using dadAGCHK As New MySqlDataAdapter("AG_CHECKLIST", _CONN)
                dadAGCHK.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadAGCHK.SelectCommand.CommandType = CommandType.StoredProcedure
                dadAGCHK.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadAGCHK.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                dadAGCHK.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                dadAGCHK.Fill(dtbAGCHK)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAgencyCheckList]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbAGCHK

    End Function

    ''' <summary>
    ''' Calls the ITEMMST procedure, passing _ReportParamIntValue as ST_RLVL between the where and
    ''' having clauses.
    ''' </summary>
    Private Function GetItemMaster() As DataTable
        Dim dtbIMS As New DataTable("ITEMMST")
        Try
            Using dadIMS As New MySqlDataAdapter("ITEMMST", _CONN)
                dadIMS.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                dadIMS.SelectCommand.CommandType = CommandType.StoredProcedure
                dadIMS.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                dadIMS.SelectCommand.Parameters.AddWithValue("ST_RLVL", _ReportParamIntValue)
                dadIMS.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                dadIMS.Fill(dtbIMS)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetItemMaster]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dtbIMS


    End Function

End Class
