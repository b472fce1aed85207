' Pulls the rows behind each printed document or report out of MySQL and hands them back in one of
' two ways. Most methods add named DataTables to a DataSet the caller passes in, then save that
' whole DataSet as an XML file under the application's Reports folder; the list-style reports
' return a DataTable instead. Nearly every query is a stored procedure run through a short-lived
' MySqlDataAdapter on the caller's connection, while the mill inward, barcode and stock methods
' build their own SELECT text. The database prefix given to the constructor and the Reports path
' it derives are the only state shared between calls. Each public method other than the
' constructor catches its own exceptions and shows them in a message box, so callers never see an
' exception, only an empty or partial result.
Imports GARRETRA.Common
''' <summary>
''' One instance serves one database prefix, and its methods can be called in any order. A DataSet
''' passed to a filling method must not already hold a table of the same name, because
''' DataSet.Tables.Add rejects a duplicate name and the method then stops before writing its XML.
''' </summary>
Public Class GetData
    Inherits ObjDispose
#Region "Data Preparation For Printing "
    ''' <summary>
    ''' Passed as pDBPREFIX only to the INVOICE, SALE_CHALLAN and PACKING_SLIP procedures; the
    ''' add/less, payment and report procedures receive no prefix.
    ''' </summary>
    Private _DBPREFIX As String
    ''' <summary>
    ''' Always ends in a backslash, so each method appends a subfolder and file name such as
    ''' Invoices\Invoice.xml directly. The subfolder must already exist, or WriteXml throws and the
    ''' method shows the error instead of writing.
    ''' </summary>
    Private _INV_XML_PATH As String
    Public Sub New(ByVal dbPrefix As String)
        _DBPREFIX = dbPrefix
        ' Built from the executable's folder rather than the current directory, so the XML files
        ' land beside the application wherever it was started from.
        _INV_XML_PATH = My.Application.Info.DirectoryPath & "\Reports\"
    End Sub
    ''' <summary>
    ''' Fills two tables for the same bill id: BILDATA takes the INVOICE procedure's rows and ALDATA
    ''' takes the INVOICE_ADDLESS rows. Both are added to pdSet only after both fills succeed, so a
    ''' failed query leaves pdSet untouched, while a failed write leaves both tables in it.
    ''' </summary>
    Public Sub GetInvoiceData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("BILDATA")
        Dim paTable As New DataTable("ALDATA")
        Try
            ' Fill opens the connection when it is closed and closes it again afterwards; a
            ' connection that is already open stays open, so the caller keeps control of its
            ' lifetime.
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    ' CommandTimeout is measured in seconds, so 60000 lets a query run for about
                    ' 16.7 hours before it is abandoned.
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            ' INVOICE_ADDLESS takes only the bill id; unlike INVOICE it is not given the database
            ' prefix.
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .Fill(paTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.Tables.Add(paTable)
            ' Serialises every table in pdSet, including any the caller added beforehand, and
            ' replaces the file left by the previous print.
            pdSet.WriteXml(_INV_XML_PATH & "Invoices\Invoice.xml", True)
        Catch ex As Exception
            ' The error is shown and swallowed, so the caller cannot tell from the call itself
            ' whether the file was written.
            MessageBox.Show("[GetInvoiceData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same INVOICE procedure with the same parameters as GetInvoiceData, but stores the
    ''' rows in a table named JOBCHDATA, fetches no add/less table, and writes
    ''' JobChalan\JobChalan.xml.
    ''' </summary>
    Public Sub GetJobChallanData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("JOBCHDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "JobChalan\JobChalan.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetJobChallanData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same two procedures and the same table names as GetInvoiceData; only the output
    ''' file differs, SRetrun\SRetrun.xml.
    ''' </summary>
    Public Sub GetSalesRetrun(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("BILDATA")
        Dim paTable As New DataTable("ALDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .Fill(paTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.Tables.Add(paTable)
            pdSet.WriteXml(_INV_XML_PATH & "SRetrun\SRetrun.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetSalesRetrun]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Same two queries and table names once more for the given bill id, written to
    ''' PRetrun\PRetrun.xml.
    ''' </summary>
    Public Sub GetPurchaseRetrun(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("BILDATA")
        Dim paTable As New DataTable("ALDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .Fill(paTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.Tables.Add(paTable)
            pdSet.WriteXml(_INV_XML_PATH & "PRetrun\PRetrun.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetPurchaseRetrun]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' The line rows come from SALE_CHALLAN into a table named CHLNDATA, while the add/less rows
    ''' still come from INVOICE_ADDLESS keyed by the same id.
    ''' </summary>
    Public Sub GetSaleChallanData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("CHLNDATA")
        Dim paTable As New DataTable("ALDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("SALE_CHALLAN", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .Fill(paTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.Tables.Add(paTable)
            pdSet.WriteXml(_INV_XML_PATH & "Salechln\Salechln.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetSaleChallanData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' The id is sent as pVHERID rather than pBILLID, and only one table, PAYDATA, is filled before
    ''' it is written to Payment\CheqPrint.xml.
    ''' </summary>
    Public Sub GetChequeData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("PAYDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("PAYMENT_PRINT", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pVHERID", invID)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "Payment\CheqPrint.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetChequeData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Keyed by a slip number string together with a company id and a menu type, all three passed
    ''' unchanged to BANK_SLIP, rather than by a single integer id.
    ''' </summary>
    Public Sub GetBankSlipData(ByRef pdSet As DataSet, ByVal SlipNo As String, ByVal Companyid As Integer, ByVal MenuType As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("BANKSLIP")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("BANK_SLIP", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pSLIPNO", SlipNo)
                    .SelectCommand.Parameters.AddWithValue("pCOMPANYID", Companyid)
                    .SelectCommand.Parameters.AddWithValue("pMENUTYPE", MenuType)
                    .Fill(pdTable)
                End With
            End Using
            ' Bank slips and receipt vouchers share the Receipts folder but use different file
            ' names, so printing one does not overwrite the other.
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "Receipts\BankSlip.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetBankSlipData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the id under the same pVHERID name as GetChequeData, but to RECEIPT_VOUCHER, into a
    ''' table named RECVOHER and out to Receipts\Voucher.xml.
    ''' </summary>
    Public Sub GetReceiptVoucherData(ByRef pdSet As DataSet, ByVal pvhid As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("RECVOHER")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("RECEIPT_VOUCHER", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pVHERID", pvhid)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "Receipts\Voucher.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetReceiptVoucherData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' PACKING_SLIP supplies the BILDATA rows, so the table names match the invoice ones while the
    ''' source procedure and the output file, PSlip\PSlip.xml, differ.
    ''' </summary>
    Public Sub GetPackingSlipData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("BILDATA")
        Dim paTable As New DataTable("ALDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("PACKING_SLIP", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                    .Fill(pdTable)
                End With
            End Using
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                    .Fill(paTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.Tables.Add(paTable)
            pdSet.WriteXml(_INV_XML_PATH & "PSlip\PSlip.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetPackingSlipData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Runs inline SQL instead of a procedure. It selects the outward bills whose ids appear as
    ''' contakarow on the takas of the given bill, returning one row per outward taka together with
    ''' its company, party and item details and what has been received against it. The received
    ''' totals in INW_TAKA are summed across every bill whose takas point at that outward taka, not
    ''' only the one passed in.
    ''' </summary>
    Public Sub GetMillInwardData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("INWDATA")
        Dim SQlString As String = ""
        Try
            ' TAKANO is characters 17 to 19 of takarow cast to a number, so 003 in those places
            ' gives 3. BALQTY is dispatched minus received minus short: for example qty 100 with
            ' 95 received and 2 short gives 3, and a taka with nothing received shows RQTY 0 and
            ' BALQTY 100. INW_SHRT_PERC is the short total divided by the cqty total times 100, so
            ' 2 short on 100 gives 2; MySQL yields NULL when the cqty total is 0, and the outer
            ' IFNULL turns that into 0. CUT is filled only on taka number 1 and is 0 on every
            ' other taka.
            SQlString = "SELECT companymaster.CoName AS CO_NAME," & _
                            "TRIM(CONCAT(companymaster.CoShopNo, SPACE(1), companymaster.CoStreetRd)) AS CO_ADD1," & _
                            " TRIM(CONCAT(companymaster.CoOthers, SPACE(1), IFNULL(CO_CITY.CityName, SPACE(1)), SPACE(1), IFNULL(CO_STATE.StName, SPACE(1)))) AS CO_ADD2," & _
                            "  TRIM(CONCAT(companymaster.CoPhone, SPACE(1), companymaster.CoMobile)) AS CO_PHONE, companymaster.CoPAN AS CO_PAN, companymaster.CoTAN AS CO_TAN," & _
                            "   companymaster.CoStateTIN AS CO_STIN,companymaster.CoCentralTIN AS CO_CTIN,companymaster.CoExciseNo AS CO_EXNO, companymaster.CoEmail AS CO_EMAIL," & _
                            "   companymaster.CoFactAdd AS CO_FACT_ADD, PARTY.AcName AS PARTY_NAME, TRIM(CONCAT(PARTY.AcFlatNo, SPACE(1), PARTY.AcStreetRd)) AS PARTY_ADD1," & _
                            "   TRIM(PARTY.AcOthers) AS PARTY_ADD2, TRIM(CONCAT(PARTY.AcPhone, SPACE(1), PARTY.mobile)) AS PARTY_PHONE, PARTY.AcPAN AS PARTY_PAN," & _
                            "   PARTY.AcTAN AS PARTY_TAN, PARTY.AcGSTTIN AS PARTY_STIN, PARTY.AcCSTTIN AS PARTY_CTIN, PARTY.AcExiseNO AS PARTY_EXNO, PARTY.CityName AS PARTY_CITY," & _
                            "   PARTY.mobile AS PARTY_MOBILE,PARTY.AcPIN AS PARTY_PIN, TRIM(CONCAT(PARTY.CityName,'-',PARTY.AcPIN)) AS PARTY_CITY_PIN,billmaster.Bill AS OUT_CHALLAN, billmaster.BillDate AS OUT_DATE," & _
                            "BTRANS.`DESC1` AS QUALITY,BTRANS.`RATE` AS OUT_RATE,UPPER(BTRANS.`PARTY`) AS WEAVER," & _
                            " CAST(IFNULL(INW_TAKA.`IN_VHNO`,SPACE(1)) AS CHAR) AS IN_VHNO, CAST(IFNULL(INW_TAKA.`IN_CHALLAN`,SPACE(1)) AS CHAR) AS IN_CHALLAN," & _
                            "CAST(IFNULL(INW_TAKA.`IN_DATE`,space(1)) AS CHAR) AS IN_DATE,CAST(SUBSTRING(takas.`takarow`,17,3) AS SIGNED) AS TAKANO," & _
                                " takas.`lotno` AS LOTNO ,takas.`qty` as DQTY,IFNULL(INW_TAKA.INW_MTRS,0) as RQTY,IFNULL(INW_TAKA.INW_SHRT_MTRS,0) AS SHRTQTY," & _
                                " IFNULL(INW_TAKA.INW_SHRT_PERC,0) AS INW_SHRT_PERC,(takas.`qty` - (IFNULL(INW_TAKA.INW_MTRS,0) + IFNULL(INW_TAKA.INW_SHRT_MTRS,0))) AS BALQTY," & _
                                " (CASE WHEN CAST(SUBSTRING(takas.`takarow`,17,3) AS SIGNED)=1 THEN IFNULL(INW_TAKA.`CUT`,0) ELSE 0 END) AS CUT," & _
                                " IFNULL(INW_TAKA.NEWPCS,0) AS NEW_PIECES " & _
                                "FROM billmaster INNER JOIN takas ON (billmaster.TrnasID = takas.billid) INNER JOIN BTRANS ON (BTRANS.`BILLTRANSID`=billmaster.TrnasID)" & _
                                " LEFT JOIN itemmaster ON (BTRANS.`ITEMCODE`=itemmaster.TrnasID) INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID)" & _
                                "   LEFT  JOIN citymaster CO_CITY ON (companymaster.CoCityCode = CO_CITY.TrnasID)" & _
                                "   LEFT  JOIN statemaster CO_STATE ON (companymaster.CoState = CO_STATE.TrnasID)" & _
                                "   INNER JOIN accountmaster PARTY ON (billmaster.AcTrnasID = PARTY.TrnasID)" & _
                                "   Left Join ( select  IFNULL(INBILL.`VoucherNo`,SPACE(1)) AS IN_VHNO," & _
                                " IFNULL(INBILL.`Bill`,SPACE(1)) AS IN_CHALLAN," & _
                                " IFNULL(DATE_FORMAT(INBILL.`BillDate`,'%d/%m/%Y'),space(1)) AS IN_DATE," & _
                                " takas.`contakarow` AS INW_TAKAROW, SUM(ifnull(takas.qty,0)) as INW_MTRS, SUM(IFNULL(takas.`SHORT`,0)) AS INW_SHRT_MTRS," & _
                                " ((SUM(IFNULL(takas.`SHORT`,0))/SUM(ifnull(takas.cqty,0)))*100) AS INW_SHRT_PERC, ITEMMASTER.`CUT`," & _
                                " CAST((SUM(ifnull(takas.qty,0))/ITEMMASTER.`CUT`) AS SIGNED) AS NEWPCS" & _
                                " FROM takas LEFT JOIN billmaster INBILL ON (INBILL.`TrnasID`=takas.`billid`) " & _
                                " LEFT JOIN ITEMMASTER ON (ITEMMASTER.`TRNASID`=takas.`itemcode`) " & _
                                " GROUP BY takas.`contakarow` ORDER BY INBILL.VoucherNo DESC ) INW_TAKA ON (INW_TAKA.INW_TAKAROW=takas.`takarow`) " & _
                                "WHERE billmaster.`TrnasID` IN (SELECT DISTINCT CAST(TAKAS.`contakarow` AS SIGNED) FROM TAKAS WHERE TAKAS.`billid`=@pBILLID) " & _
                                "group by takas.`takarow`;"

            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(SQlString, myCONN)
                With da
                    .SelectCommand.CommandTimeout = 60000
                    ' No CommandType is set, so SQlString runs as plain text. @pBILLID appears
                    ' only once, in the WHERE subquery, where contakarow is cast to a number and
                    ' compared with the outward bill ids.
                    .SelectCommand.Parameters.AddWithValue("@pBILLID", invID)
                    .Fill(pdTable)
                End With
            End Using

            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "MilInwrd\MilInwrd.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetMillInwardData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Keyed by an outward id sent as pOUTID; a single OUTDATA table is written to
    ''' MilChlan\MilChlan.xml.
    ''' </summary>
    Public Sub GetMillOutwardData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("OUTDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("MILL_OUT_CHALAN", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pOUTID", invID)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "MilChlan\MilChlan.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetMillOutwardData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' The where, group-by and having strings are passed to P_PCS_S_PCS_COMPARE as ordinary string
    ''' values; the procedure alone decides how they are applied.
    ''' </summary>
    Public Sub GetPCSMTRSData(ByRef pdSet As DataSet, ByVal pWhere As String, ByVal pGroupby As String, ByVal pHaving As String, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pdTable As New DataTable("PCSDATA")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("P_PCS_S_PCS_COMPARE", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("pWHERE", pWhere)
                    .SelectCommand.Parameters.AddWithValue("pGROUPBY", pGroupby)
                    .SelectCommand.Parameters.AddWithValue("pHAVING", pHaving)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "PCSQTYCM\PCSQTYCM.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetPCSMTRSData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' The parameter order differs from the other subs here: the connection comes before the where
    ''' string.
    ''' </summary>
    Public Sub GetAgencyDispatchLetter(ByRef pdSet As DataSet, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWhereCondition As String)
        Dim pdTable As New DataTable("AG_DISP")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("AG_DISPTCH_LETTER", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                    .Fill(pdTable)
                End With
            End Using
            pdSet.Tables.Add(pdTable)
            pdSet.WriteXml(_INV_XML_PATH & "AG_DISP\AG_DISP.xml", True)
        Catch ex As Exception
            MessageBox.Show("[GetAgencyDispatchLetter]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the table instead of writing XML. After an error the caller still receives the
    ''' PENDLST table, which is empty if the query failed before any rows came back.
    ''' </summary>
    Public Function GetPendingList(ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWhereCondition As String, ByVal pPeriod As String) As DataTable
        Dim pdTable As New DataTable("PENDLST")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("PENDINGLIST", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                    .SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                    .Fill(pdTable)
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetPendingList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pdTable
    End Function
    ''' <summary>
    ''' The company ids travel as a string rather than an integer and are passed unchanged as
    ''' ST_COID alongside the where string.
    ''' </summary>
    Public Function GetRetailProfitReport(ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWhereCondition As String, ByVal pST_COID As String) As DataTable
        Dim pdTable As New DataTable("PROREP")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("RETAIL_PROFIT_REPO", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                    .SelectCommand.Parameters.AddWithValue("ST_COID", pST_COID)
                    .Fill(pdTable)
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetRetailProfitReport]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pdTable
    End Function
    ''' <summary>
    ''' Passes the where, having and period strings in that order to SORDR_PENDING and returns the
    ''' SOPENDLST table, empty after an error.
    ''' </summary>
    Public Function GetSOrderPendingList(ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWhereCondition As String, ByVal pHaving As String, ByVal pPeriod As String) As DataTable
        Dim pdTable As New DataTable("SOPENDLST")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("SORDR_PENDING", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                    .SelectCommand.Parameters.AddWithValue("ST_HAVING", pHaving)
                    .SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                    .Fill(pdTable)
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetSOrderPendingList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pdTable
    End Function
    ''' <summary>
    ''' Follows the same pattern as GetPendingList, but calls the JOBPENDING procedure and fills a
    ''' table named JOBPDNG.
    ''' </summary>
    Public Function GetJobPendingList(ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pWhereCondition As String, ByVal pPeriod As String) As DataTable
        Dim pdTable As New DataTable("JOBPDNG")
        Try
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter("JOBPENDING", myCONN)
                With da
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = 60000
                    .SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                    .SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                    .Fill(pdTable)
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetPendingList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pdTable
    End Function
    ''' <summary>
    ''' Chooses which XML file GetRetailerBarCodeData writes; the rows fetched are the same for all
    ''' three values.
    ''' </summary>
    Public Enum BARCODE As Integer
        NORMAL
        ITEMCODEBASE
        DESIGNBASE
    End Enum
    ''' <summary>
    ''' Loads every BARCODES row for one bill, adding the matching company's name and short name,
    ''' which are a single space when no company matches.
    ''' </summary>
    Public Sub GetRetailerBarCodeData(ByRef pdSet As DataSet, ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pbillid As Integer, ByVal BARCODETYPE As BARCODE)
        Dim pdTable As New DataTable("BARCODES")
        Dim SQlString As String = ""
        Try

            SQlString = "SELECT BARCODES.*,IFNULL(COMPANYMASTER.CONAME,SPACE(1)) AS COMPANY,IFNULL(COMPANYMASTER.COSHTNAME,SPACE(1)) AS COSHRT " & _
                            "FROM BARCODES LEFT JOIN COMPANYMASTER ON (BARCODES.COMPANYID=COMPANYMASTER.TRNASID) " & _
                            "WHERE BILLTRANSID=@pBILLID;"

            ' The bill id goes in as @pBILLID. No timeout is set on this command, so the
            ' provider's default applies.
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(SQlString, myCONN)
                da.SelectCommand.Parameters.AddWithValue("@pBILLID", pbillid)
                da.Fill(pdTable)
            End Using
            pdSet.Tables.Add(pdTable)
            ' The table is added before the file is chosen, so a value outside the three listed
            ' still adds BARCODES to pdSet but writes no file.
            Select Case BARCODETYPE
                Case BARCODE.NORMAL
                    pdSet.WriteXml(_INV_XML_PATH & "Barcodes\" & "Barcodes.xml", True)
                Case BARCODE.ITEMCODEBASE
                    pdSet.WriteXml(_INV_XML_PATH & "ItmCdBarCd\" & "ItmCdBarCd.xml", True)
                Case BARCODE.DESIGNBASE
                    pdSet.WriteXml(_INV_XML_PATH & "DesgBarCd\" & "DesgBarCd.xml", True)
            End Select
        Catch ex As Exception
            MessageBox.Show("[GetRetailerBarCodeData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Public Enum PROVALUEMETHOD
        AVERAGERATE
        MARKETVALUE
    End Enum
    ''' <summary>
    ''' Builds one line per stock-tracked item: opening stock plus inward minus outward, along with
    ''' an average rate and a stock value. For example, opening 10, inward 50 and outward 20 give
    ''' BALNCE 40. StockOnQty picks the meter columns when True and the piece columns when False,
    ''' and the same choice feeds the opening, purchase and sale figures.
    ''' </summary>
    Public Function GetProductStockData(ByVal myCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pPROVALUEMETHOD As PROVALUEMETHOD, ByVal pItemCodes As String, ByVal pCompanyids As String, ByVal StockOnQty As Boolean) As DataTable
        Dim pdTable As New DataTable
        Dim SQlString As String = ""
        Dim pOPSTK As String = ""
        Dim pSALQty As String = ""
        Dim pPURQty As String = ""
        ' A single command holds the IN-list parameters added by BuildInParameters and, later, the
        ' query text, so it must exist before the lists are built. It is disposed in Finally.
        Dim pdCmd As New MySql.Data.MySqlClient.MySqlCommand()
        Try
            ' An empty or whitespace list adds no parameters and no filter, so every item or
            ' company is included. A Nothing argument makes Trim throw, which lands in the Catch,
            ' and an empty table is returned.
            Dim pItemIn As String = If(pItemCodes.Trim.Length = 0, "", BuildInParameters(pdCmd, "pITEM", pItemCodes))
            Dim pCompanyIn As String = If(pCompanyids.Trim.Length = 0, "", BuildInParameters(pdCmd, "pCOID", pCompanyids))
            If StockOnQty = True Then
                pOPSTK = "`OpMeters`"
                pSALQty = "`SQTY`"
                pPURQty = "`PQTY`"
            Else
                pOPSTK = "`OpPieces`"
                pSALQty = "`SPCS`"
                pPURQty = "`PPCS`"
            End If

            ''''''' SELECT QUERY . 

            SQlString = "Select DISTINCT itemmaster.`ITEMNAME` as PRODUCT, itemmaster.GPNAME AS ITEM_GROUP, " & _
                        "IFNULL(itemopeningmst." & pOPSTK & ",0) AS OP_PCS, " & _
                        "SUM(btrans." & pPURQty & ") AS INWARD,IFNULL(SALES.OUTWARD,0) AS OUTWARD," & _
                        "((IFNULL(itemopeningmst." & pOPSTK & ",0)+SUM(btrans." & pPURQty & "))-IFNULL(SALES.OUTWARD,0)) AS BALNCE, " & _
                        "CAST(ROUND((SUM(btrans.`RATE`)/COUNT(itemmaster.`TRNASID`)),3) AS DECIMAL(13,3)) AS AVGRATE, " & _
                        "(((IFNULL(itemopeningmst." & pOPSTK & ",0)+SUM(btrans." & pPURQty & "))-IFNULL(SALES.OUTWARD,0))*CAST(ROUND((SUM(btrans.`RATE`)/COUNT(itemmaster.`TRNASID`)),3) AS DECIMAL(13,3))) AS STOK_VAL " & _
                        "from btrans INNER JOIN itemmaster on (btrans.`ITEMCODE`=itemmaster.`TRNASID`) " & _
                        "LEFT  JOIN itemopeningmst ON (itemmaster.TrnasID = itemopeningmst.`ItemId`) AND (btrans.`COMPANYID`=itemopeningmst.`CompanyId`) " & _
                        "LEFT  JOIN ( select btrans.`ITEMCODE` AS ITEMID, SUM(btrans." & pSALQty & ") AS OUTWARD " & _
                                "from btrans left join itemmaster on (btrans.ITEMCODE=itemmaster.TRNASID) " & _
                                "where  (btrans.`MENU_TYPE` BETWEEN 201 AND 299) " & _
                                IIf(pItemCodes.Trim.Length = 0, "", " and btrans.`ITEMCODE` in (" & pItemIn & ")") & _
                                IIf(pCompanyids.Trim.Length = 0, "", " and (btrans.`COMPANYID` IN (" & pCompanyIn & ")) ") & _
                                "GROUP BY btrans.`ITEMCODE` " & _
                        ") SALES ON (SALES.ITEMID=btrans.ITEMCODE) " & _
                        "where " & _
                        "(itemmaster.STOCK='1') and (btrans.`MENU_TYPE` BETWEEN 101 AND 199) " & _
                        IIf(pItemCodes.Trim.Length = 0, "", " and btrans.`ITEMCODE` in (" & pItemIn & ")") & _
                        IIf(pCompanyids.Trim.Length = 0, "", " and (btrans.`COMPANYID` IN (" & pCompanyIn & ")) ") & _
                        "GROUP BY itemmaster.`TRNASID`;"

            ' Rows with MENU_TYPE 101 to 199 count as inward and rows with 201 to 299 count as
            ' outward; only items whose STOCK flag is '1' are listed. Each IN placeholder appears
            ' twice in the text, once in the SALES subquery and once in the outer WHERE, but each
            ' parameter was added only once and serves both places.
            pdCmd.CommandText = SQlString
            pdCmd.Connection = myCONN
            ' AVGRATE is the plain mean of the rate column over the grouped rows, rounded to 3
            ' places. It is then cast to DECIMAL(13,3), which keeps those 3 places. So rates 10.4
            ' and 11.2 give 10.8, and STOK_VAL is BALNCE times that rate.
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(pdCmd)
                da.Fill(pdTable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetProductStockData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs whether or not the query failed; the adapter is released separately by its own
            ' Using block.
            pdCmd.Dispose()
        End Try
        Return pdTable
    End Function
    Private Function BuildInParameters(ByVal pCmd As MySql.Data.MySqlClient.MySqlCommand, ByVal pPrefix As String, ByVal pList As String) As String
        Dim pNames() As String = pList.Split(","c)
        For I As Integer = 0 To pNames.Length - 1
            Dim pValue As String = pNames(I).Trim
            ' Strips one pair of surrounding single quotes, so a list already formatted by
            ' GetStringToPassAsIN binds the bare values. A lone quote is kept as it is, because
            ' the test needs at least two characters.
            If pValue.Length >= 2 AndAlso pValue.StartsWith("'") AndAlso pValue.EndsWith("'") Then
                pValue = pValue.Substring(1, pValue.Length - 2)
            End If
            ' Each name is the prefix plus the piece's index, so pITEM and pCOID lists can share
            ' one command without clashing; each prefix can be used only once per command.
            pNames(I) = "@" & pPrefix & I.ToString
            pCmd.Parameters.AddWithValue(pNames(I), pValue)
        Next
        Return String.Join(",", pNames)
    End Function
    ''' <summary>
    ''' Wraps each comma-separated piece in single quotes after escaping it with
    ''' MySqlHelper.EscapeString and joins the pieces with commas, so "a,b" becomes 'a','b' and "x"
    ''' becomes 'x'. Pieces are not trimmed, so "a, b" keeps the space inside the second pair of
    ''' quotes. Blank input returns an empty string.
    ''' </summary>
    Public Function GetStringToPassAsIN(ByVal pString As String) As String
        Dim pStr As String = ""
        Dim pFMT() As String
        Try
            If pString.Trim.Length > 0 Then
                If pString.Contains(",") = True Then
                    pFMT = pString.Split(",")
                    For I As Integer = 0 To pFMT.Length - 1
                        pStr &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(pFMT(I)) & "'" & ","
                    Next
                Else
                    pStr = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(pString) & "'" & ","
                End If
                ' Drops the comma left after the last item. This line runs only for non-blank
                ' input, so pStr always has at least one character here.
                pStr = Mid(pStr, 1, pStr.Length - 1)
            End If
        Catch ex As Exception
            ' An empty string is also the result when pString is Nothing, because Trim throws and
            ' control lands here.
            pStr = ""
            MessageBox.Show("[GetStringToPassAsIN]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pStr
    End Function
#End Region
End Class
