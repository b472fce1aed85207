Imports System.Globalization
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Members of comfunc that the GST returns and e-way/e-invoice forms (065) call: the company's and
''' parties' GSTINs, the read-only grid colours, opening a saved workbook, the year databases of the
''' purchase register, and the e-way bill's data and the portal codes of its fields.
''' </summary>
Partial Public Class comfunc

    ''' <summary>The company's GSTIN (companymaster.coexciseno); "" when there is none.</summary>
    Public Function GetCompanyGSTIN(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As String
        Try
            Return ("" & GetScalar("select coexciseno from companymaster where (trnasid=@p0) limit 1;", mySqlConn, pCompanyID)).Trim
        Catch ex As Exception
            ShowError("GetCompanyGSTIN", ex)
        End Try
        Return ""
    End Function

    ''' <summary>The company rows (coname and the rest) whose GSTIN is pGSTIN, case and spaces aside.</summary>
    Public Function GetCompanyDataFromGSTIN(ByVal pGSTIN As String, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter("select * from companymaster where (upper(trim(coexciseno))=@gstin);", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@gstin", If(pGSTIN, "").Trim.ToUpper)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ShowError("GetCompanyDataFromGSTIN", ex)
        End Try
        Return dt
    End Function

    ''' <summary>The name of the account whose GSTIN (accountmaster.acexiseno) is pGSTIN; "" when none has it.</summary>
    Public Function GetPartyNameFromGSTIN(ByVal pGSTIN As String, ByVal mySqlConn As MySqlConnection) As String
        Try
            Return ("" & GetScalar("select acname from accountmaster where (upper(trim(acexiseno))=@p0) order by trnasid limit 1;", mySqlConn, If(pGSTIN, "").Trim.ToUpper)).Trim
        Catch ex As Exception
            ShowError("GetPartyNameFromGSTIN", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when pGSTIN (of a GSTR-2B file) is the company's own GSTIN; otherwise the user is told
    ''' that the file belongs to another GSTIN.
    ''' </summary>
    Public Function CheckGSTINWithCompany(ByVal pGSTIN As String, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim fileGSTIN As String = If(pGSTIN, "").Trim.ToUpper
        Dim companyGSTIN As String = GetCompanyGSTIN(pCompanyID, mySqlConn).ToUpper
        If fileGSTIN.Length > 0 AndAlso fileGSTIN = companyGSTIN Then Return True
        XtraMessageBox.Show("GSTIN of the file [" & fileGSTIN & "] does not match the GSTIN of the company [" & companyGSTIN & "].",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

    ''' <summary>The English name of month pMonth (1-12) in capitals, as GSTR-2B files name their tax period.</summary>
    Public Function GetMonthName(ByVal pMonth As Integer) As String
        Return CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(pMonth).ToUpper
    End Function

    ''' <summary>The back colour of grid columns that cannot be edited.</summary>
    Public ReadOnly Property GetVisualReadOnlyBackColour As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property

    ''' <summary>The fore colour of grid columns that cannot be edited.</summary>
    Public ReadOnly Property GetVisualReadOnlyForeColour As Color
        Get
            Return Color.Black
        End Get
    End Property

    ''' <summary>Opens a saved workbook in the program that the system gives its kind of file.</summary>
    Public Function StartExcelApplicationProcess(ByVal pFileName As String) As Boolean
        Return StartProcess(pFileName, "", ProcessWindowStyle.Maximized)
    End Function

    ''' <summary>
    ''' The year databases of the server up to pCurrentDatabase (a "db" column), newest first, at
    ''' most pYears of them: for garretra15 and 2, garretra15 and garretra14 where they exist.
    ''' </summary>
    Public Function GetAccountDatabases(ByVal pYears As Integer, ByVal pCurrentDatabase As String) As DataTable
        Dim dt As New DataTable
        Try
            Dim current As Integer = CInt(Val(pCurrentDatabase.Replace("garretra", "")))
            Dim services As New RaldaDor.Services.Fetch(pCurrentDatabase)
            Using conn As New MySqlConnection(services.GetConnectionString)
                conn.Open()
                Using da As New MySqlDataAdapter("select table_schema as db from `information_schema`.`tables` where (table_schema like 'garretra%') and (cast(replace(table_schema,'garretra','') as signed)<=@cur) group by table_schema order by cast(replace(table_schema,'garretra','') as signed) desc limit @n;", conn)
                    da.SelectCommand.Parameters.AddWithValue("@cur", current)
                    da.SelectCommand.Parameters.AddWithValue("@n", pYears)
                    da.Fill(dt)
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetAccountDatabases", ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The e-way bill data of a bill: one row per item line (billmaster, btrans), each repeating the
    ''' bill's header fields as the portal's JSON names them (userGstin ... mainHsnCode) and giving
    ''' the item's (itemNo ... cessRate). The e-way details saved with the bill (table eway) give the
    ''' supply, document, transport and vehicle kinds as their texts; the consignee is the delivery
    ''' party when the bill has one, else the billed party. The entry pads keep a line's name in desc1
    ''' and its tax rates in the HSN split (*_rate_hsn), which the line's item and rates fall back to.
    ''' </summary>
    Public Function GetEWayJSONData(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim qry As String =
            "select ifnull(companymaster.coexciseno,'') as userGstin," &
            "(case when upper(trim(ifnull(eway.sup_type,'')))='INWARD' then 'I' else 'O' end) as supplyType," &
            "ifnull(nullif(trim(eway.sub_type),''),'Supply') as subSupplyType," &
            "ifnull(nullif(trim(eway.doc_type),''),'Tax Invoice') as docType," &
            "billmaster.bill as docNo, billmaster.billdate as docDate," &
            "ifnull(nullif(trim(eway.transtype),''),'Regular') as transType," &
            "ifnull(companymaster.coexciseno,'') as fromGstin, ifnull(companymaster.coname,'') as fromTrdName," &
            "trim(concat(ifnull(companymaster.coshopno,''),' ',ifnull(companymaster.costreetrd,''))) as fromAddr1," &
            "ifnull(companymaster.coothers,'') as fromAddr2, ifnull(companymaster.cityname,'') as fromPlace," &
            "cast(ifnull(companymaster.copin,0) as unsigned) as fromPincode," &
            "ifnull(costate.st_code,0) as fromStateCode, ifnull(costate.st_code,0) as actualFromStateCode," &
            "ifnull(party.acexiseno,'') as toGstin, ifnull(party.acname,'') as toTrdName," &
            "trim(concat(ifnull(cons.acflatno,''),' ',ifnull(cons.acstreetrd,''))) as toAddr1," &
            "ifnull(cons.acothers,'') as toAddr2, ifnull(cons.cityname,'') as toPlace," &
            "ifnull(nullif(trim(cons.acpin),''),0) as toPincode," &
            "ifnull(partystate.st_code,0) as toStateCode, ifnull(consstate.st_code,0) as actualToStateCode," &
            "billmaster.taxble_amt as totalValue, billmaster.cgst_amt as cgstValue, billmaster.sgst_amt as sgstValue," &
            "billmaster.igst_amt as igstValue, billmaster.gst_cess as cessValue, billmaster.netamount as totInvValue," &
            "ifnull(nullif(trim(eway.eway_mode),''),'Road') as transMode," &
            "ifnull(nullif(nullif(trim(eway.distance),''),'0'),ifnull(conscity.distance,0)) as transDistance," &
            "ifnull(transportermaster.trnsname,'') as transporterName, ifnull(transportermaster.gstin,'') as transporterId," &
            "ifnull(billmaster.lrnumber,'') as transDocNo, ifnull(billmaster.lrdate,billmaster.billdate) as transDocDate," &
            "ifnull(eway.vheclno,'') as vehicleNo, ifnull(nullif(trim(eway.vhecltyp),''),'Regular') as vehicleType," &
            "ifnull((select nullif(trim(b.hsncode),'') from btrans b where (b.billtransid=billmaster.trnasid) order by b.srno limit 1),0) as mainHsnCode," &
            "btrans.srno as itemNo, ifnull(nullif(trim(btrans.item),''),btrans.desc1) as productName, ifnull(itemmaster.itemdesc,ifnull(btrans.item,'')) as productDesc," &
            "ifnull(nullif(trim(btrans.hsncode),''),0) as hsnCode, btrans.qty as quantity," &
            "upper(ifnull(nullif(trim(btrans.per),''),'OTH')) as qtyUnit, btrans.acc_value as taxableAmount," &
            "greatest(btrans.sgst_rate,btrans.sgst_rate_hsn) as sgstRate, greatest(btrans.cgst_rate,btrans.cgst_rate_hsn) as cgstRate," &
            "greatest(btrans.igst_rate,btrans.igst_rate_hsn) as igstRate, greatest(btrans.gst_cess_rate,btrans.gst_cess_rate_hsn) as cessRate " &
            "from billmaster inner join btrans on (btrans.billtransid=billmaster.trnasid) " &
            "left join itemmaster on (itemmaster.trnasid=btrans.itemcode) " &
            "left join eway on (eway.billid=billmaster.trnasid) " &
            "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
            "left join statemaster costate on (costate.stname=companymaster.costate or cast(costate.trnasid as char)=companymaster.costate) " &
            "left join accountmaster party on (party.trnasid=billmaster.actrnasid) " &
            "left join accountmaster cons on (cons.trnasid=(case when ifnull(billmaster.delivery,0)>0 then billmaster.delivery else billmaster.actrnasid end)) " &
            "left join statemaster partystate on (partystate.stname=party.acstate or cast(partystate.trnasid as char)=party.acstate) " &
            "left join statemaster consstate on (consstate.stname=cons.acstate or cast(consstate.trnasid as char)=cons.acstate) " &
            "left join citymaster conscity on (cast(conscity.trnasid as char)=cons.citycode) " &
            "left join transportermaster on (cast(transportermaster.trnasid as char)=billmaster.tranportrcode) " &
            "where (billmaster.trnasid=@bill) order by btrans.srno;"
        Try
            Using da As New MySqlDataAdapter(qry, mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@bill", pBillID)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ShowError("GetEWayJSONData", ex)
        End Try
        Return dt
    End Function

    ''' <summary>Looks pText up among the portal's names of a field; a number is taken as the code itself.</summary>
    Private Function EWayCode(ByVal pText As Object, ByVal pNames As String(), ByVal pCodes As String(), ByVal pDefault As String) As String
        Dim text As String = ("" & Convert.ToString(pText)).Trim
        If text.Length = 0 Then Return pDefault
        If IsNumeric(text) Then Return CInt(Val(text)).ToString
        For i As Integer = 0 To pNames.Length - 1
            If String.Equals(pNames(i), text, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(pCodes(i), text, StringComparison.OrdinalIgnoreCase) Then Return pCodes(i)
        Next
        Return pDefault
    End Function

    ''' <summary>The portal's sub-supply code of an e-way sub type (Supply 1 ... Exhibition or Fairs 12; Others 8 for the rest).</summary>
    Public Function EWayGetSubSupplyCode(ByVal pSubType As String) As Integer
        Return CInt(EWayCode(pSubType,
            {"Supply", "Import", "Export", "Job Work", "For Own Use", "Job work Returns", "Sales Return", "Others", "SKD/CKD", "Line Sales", "Recipient Not Known", "Exhibition of Fairs"},
            {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"}, "8"))
    End Function

    ''' <summary>The portal's document type of an e-way document kind (Tax Invoice INV ... Others OTH).</summary>
    Public Function EwayGetDocumentTypeCode(ByVal pDocType As String) As String
        Return EWayCode(pDocType, {"Tax Invoice", "Bill of Supply", "Bill of Entry", "Delivery Challan", "Credit Note", "Others"},
                        {"INV", "BIL", "BOE", "CHL", "CNT", "OTH"}, "OTH")
    End Function

    ''' <summary>The portal's transaction type (Regular 1, Bill To-Ship To 2, Bill From-Dispatch From 3, Combination of 2 and 3 4).</summary>
    Public Function EwayGetTransporationTypeCode(ByVal pTransType As String) As Integer
        Return CInt(EWayCode(pTransType, {"Regular", "Bill To-Ship To", "Bill From-Dispatch From", "Combination of 2 and 3"}, {"1", "2", "3", "4"}, "1"))
    End Function

    ''' <summary>The portal's transport mode (Road 1, Rail 2, Air 3, Ship 4).</summary>
    Public Function EwayGetTrasportModeCode(ByVal pMode As Object) As Integer
        Return CInt(EWayCode(pMode, {"Road", "Rail", "Air", "Ship"}, {"1", "2", "3", "4"}, "1"))
    End Function

    ''' <summary>The portal's vehicle type (Regular R, Over Dimensional Cargo O).</summary>
    Public Function EwayGetVehicleTypeCode(ByVal pVehicleType As String) As String
        Return EWayCode(pVehicleType, {"Regular", "Over Dimensional Cargo"}, {"R", "O"}, "R")
    End Function

End Class
