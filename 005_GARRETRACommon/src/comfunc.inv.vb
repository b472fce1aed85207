Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the year-change windows of 103 (GARRETRA.Win: stock, balances and
''' pending bills brought from the previous year) call: the accounting year of a year database
''' and a company's total sales; and those of the inventory parts (067 handwork outward: design
''' stock; 031 cutting card: a party's lots, a lot's takas, ids in transaction strings) and the
''' data tools (063: GST state checks, duplicate order numbers, system defaults, GST add/less
''' recomputation, rounding to a step).
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The accounting year of a year database as the company master writes it (coayear, e.g.
    ''' "2024-2025"), read from the database's name (garretra20242025); "" when the name carries no
    ''' years.
    ''' </summary>
    Public Function GetAccountingYear(ByVal pDatabase As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(If(pDatabase, ""), "(\d{4})(\d{4})$")
        If Not m.Success Then Return ""
        Return m.Groups(1).Value & "-" & m.Groups(2).Value
    End Function

    ''' <summary>The year the accounting year of pDatabase ends in ("2025" for garretra20242025); "" without one.</summary>
    Public Function GetAccountingEndingYear(ByVal pDatabase As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(If(pDatabase, ""), "(\d{4})(\d{4})$")
        If Not m.Success Then Return ""
        Return m.Groups(2).Value
    End Function

    ''' <summary>
    ''' The net amount of the sales bills (menu types 200 to 299) of the companies pCompanyIDs (one
    ''' id or a comma list; all when empty), in pDatabase when one is given, else on the
    ''' connection's database; 0 when there are none.
    ''' </summary>
    Public Function GetCompanyTotalSales(ByVal pCompanyIDs As Object, ByVal mySqlConn As MySqlConnection, ByVal pDatabase As String) As Double
        Try
            Dim table As String = If(("" & pDatabase).Trim.Length > 0, "`" & pDatabase.Replace("`", "") & "`.billmaster", "billmaster")
            Using cmd As New MySqlCommand("", mySqlConn)
                Dim sql As String = "SELECT IFNULL(SUM(netamount),0) FROM " & table & " WHERE (menutype BETWEEN 200 AND 299)"
                Dim names As New List(Of String)
                For Each part As String In Convert.ToString(pCompanyIDs).Split(","c)
                    If part.Trim.Length = 0 Then Continue For
                    names.Add("@c" & names.Count)
                    cmd.Parameters.AddWithValue(names(names.Count - 1), CInt(Val(part.Trim)))
                Next
                If names.Count > 0 Then sql &= " AND (coid IN (" & String.Join(",", names) & "))"
                cmd.CommandText = sql & ";"
                Return CDbl(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            ShowError("GetCompanyTotalSales", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The stock a design shows in the design master (designmaster.stock), whole pieces; 0 for a
    ''' design that is not there.
    ''' </summary>
    Public Function FlashDesignStockFromMaster(ByVal pDesign As String, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("SELECT IFNULL(SUM(stock),0) FROM designmaster WHERE design=@d;", mySqlConn)
                cmd.Parameters.AddWithValue("@d", If(pDesign, "").Trim)
                Return CInt(Math.Floor(CDbl(cmd.ExecuteScalar())))
            End Using
        Catch ex As Exception
            ShowError("FlashDesignStockFromMaster", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The lot numbers of the party's processed (mill inward) bills of the company that no
    ''' cutting card has cleared yet (btrans.pbill_id still 0), one row each in column LOTNO.
    ''' </summary>
    Public Function GetPartyLOTNumbers(ByVal pPartyID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("SELECT DISTINCT btrans.lotno AS LOTNO FROM btrans INNER JOIN billmaster ON (billmaster.TrnasID=btrans.billtransid) " &
                                         "WHERE (billmaster.AcTrnasID=@p) AND (billmaster.CoID=@c) AND (btrans.lotno<>'') AND (IFNULL(btrans.pbill_id,0)=0) ORDER BY btrans.lotno;", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@p", pPartyID)
            da.SelectCommand.Parameters.AddWithValue("@c", pCompanyID)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' The takas of a lot that the party (the processor) sent back: per taka the inward bill
    ''' (BILLID), grey metres (cqty), processed metres (qty), short and its percentage, its takarow
    ''' and the outward taka it answers (contakarow); with the weaver, grey quality and grey rate
    ''' of the purchase the outward taka came from and the processing rate of the inward bill line.
    ''' </summary>
    Public Function GetCuttingLotData(ByVal pLotNo As String, ByVal pPartyID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("SELECT T.billid AS BILLID, T.cqty, T.qty, T.short, T.shrt_per, T.takarow, T.contakarow, " &
                                         "IFNULL(PB.AcTrnasID,0) AS WEAVER_ID, IFNULL(WA.AcName,'') AS WEAVER, IFNULL(PT.itemcode,0) AS itemcode, " &
                                         "IFNULL(PT.desc1,'') AS GREY_QUAL, IFNULL(PT.rate,0) AS GREY_RATE, IFNULL(MAX(BT.rate),0) AS GP_RATE " &
                                         "FROM takas T INNER JOIN billmaster B ON (B.TrnasID=T.billid) " &
                                         "LEFT JOIN takas T_OUT ON (T_OUT.takarow=T.contakarow AND T_OUT.trtype='GOUT') " &
                                         "LEFT JOIN btrans PT ON (PT.trnasid=T_OUT.purtrid) " &
                                         "LEFT JOIN billmaster PB ON (PB.TrnasID=PT.billtransid) " &
                                         "LEFT JOIN accountmaster WA ON (WA.TrnasID=PB.AcTrnasID) " &
                                         "LEFT JOIN btrans BT ON (BT.billtransid=T.billid AND BT.lotno=T.lotno) " &
                                         "WHERE (B.AcTrnasID=@p) AND (B.CoID=@c) AND (T.lotno=@l) AND (T.trtype<>'GOUT') " &
                                         "GROUP BY T.trnasid ORDER BY T.takarow;", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@p", pPartyID)
            da.SelectCommand.Parameters.AddWithValue("@c", pCompanyID)
            da.SelectCommand.Parameters.AddWithValue("@l", If(pLotNo, "").Trim)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' The id a transaction string names: takarow-like strings are the bill id in twelve digits,
    ''' a dot and the row (000000000123.004); the bill (of the inward or outward challan the taka
    ''' belongs to) is 123. 0 for an empty or malformed string.
    ''' </summary>
    Public Function ConvertIDfromTransactionString(ByVal pTransaction As Object, ByVal pModule As eModules) As Integer
        Dim s As String = If(pTransaction Is Nothing OrElse IsDBNull(pTransaction), "", pTransaction.ToString.Trim)
        If s.Length = 0 Then Return 0
        Dim head As String = s.Split("."c)(0)
        Dim id As Integer
        If Integer.TryParse(head, id) Then Return id
        Return 0
    End Function


    ''' <summary>Whether the party is in another state than the company (IGST applies), by the state codes of both.</summary>
    Public Function IsPartyOutsideState(ByVal pCompanyID As Integer, ByVal pPartyID As Object, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return IsInterState(pCompanyID, CInt(Val("" & pPartyID)), mySqlConn)
        Catch ex As Exception
            ShowError("IsPartyOutsideState", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Whether IGST applies to a party of the state with id pStateID (an imported row's state):
    ''' the company's state code is known and differs from that state's code. An unknown state (0)
    ''' counts as the company's own.
    ''' </summary>
    Public Function IsIGSTApplicable(ByVal pStateID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Dim co As Integer = CInt(Val(GetStateCode(pCompanyID, STATECODEENUM.COMPANY, mySqlConn)))
            Dim st As Integer = CInt(Val("" & GetScalar("select st_code from statemaster where (trnasid=@p0) limit 1;", mySqlConn, pStateID)))
            Return st > 0 AndAlso co > 0 AndAlso co <> st
        Catch ex As Exception
            ShowError("IsIGSTApplicable", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' How often the order number would stand for the party in the company once the row being
    ''' imported is saved: the bills that already carry it, plus one. 0 for an empty order number.
    ''' </summary>
    Public Function CheckDuplicateOrderNumber(ByVal pOrderNo As String, ByVal pPartyID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        If Val(pOrderNo) = 0 Then Return 0
        Try
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM billmaster WHERE (orderno=@o) AND (actrnasid=@p) AND (coid=@c);", mySqlConn)
                cmd.Parameters.AddWithValue("@o", Val(pOrderNo))
                cmd.Parameters.AddWithValue("@p", pPartyID)
                cmd.Parameters.AddWithValue("@c", pCompanyID)
                Return CInt(cmd.ExecuteScalar()) + 1
            End Using
        Catch ex As Exception
            ShowError("CheckDuplicateOrderNumber", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The path as the backup's command line takes it. Short (8.3) names exist only on Windows
    ''' file systems; the full path, which the command quotes, serves the same purpose here.
    ''' </summary>
    Public Function GetShortFilePathName(ByVal pPath As String) As String
        Return If(pPath, "")
    End Function

    ''' <summary>
    ''' Writes one system default (a column of sysdef such as ato_backup_dir or lst_backup_dir),
    ''' adding sysdef's single row when it has none. A name that is not a sysdef column writes nothing.
    ''' </summary>
    Public Function UpdateSystemDefaultValues(ByVal pName As String, ByVal pValue As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Using chk As New MySqlCommand("SELECT COUNT(*) FROM information_schema.COLUMNS WHERE TABLE_SCHEMA=DATABASE() AND TABLE_NAME='sysdef' AND COLUMN_NAME=@n;", mySqlConn)
                chk.Parameters.AddWithValue("@n", pName)
                If CInt(chk.ExecuteScalar()) = 0 Then Return False
            End Using
            Dim col As String = "`" & pName.Replace("`", "") & "`"
            Using cmd As New MySqlCommand("INSERT INTO sysdef (" & col & ") SELECT @v FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM sysdef); UPDATE sysdef SET " & col & "=@v;", mySqlConn)
                cmd.Parameters.AddWithValue("@v", If(pValue, ""))
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            ShowError("UpdateSystemDefaultValues", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Recomputes the GST add/less rows of a bill from its item lines after their tax rates
    ''' changed: the GST of the lines is the sum of amount x vatpercentage / 100; an IGST row takes
    ''' all of it, a CGST or SGST row half, each on the lines' taxable amount and keeping its sign.
    ''' Rows of other behaviours stay. False when the update failed.
    ''' </summary>
    Public Function UpdateAddLessSpecialItems(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Dim gst As Double = 0, taxable As Double = 0
            Using cmd As New MySqlCommand("SELECT IFNULL(SUM(amount*vatpercentage/100),0), IFNULL(SUM(amount),0) FROM btrans WHERE billtransid=@b;", mySqlConn)
                cmd.Parameters.AddWithValue("@b", pBillID)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then gst = CDbl(rd(0)) : taxable = CDbl(rd(1))
                End Using
            End Using
            Dim rows As DataTable = GetData("SELECT trnasid, behavior, amount FROM bill_add_less_trans WHERE billtransid=" & pBillID & ";", mySqlConn, False)
            For Each r As DataRow In rows.Rows
                Dim share As Double
                Select Case GSTKind(r("behavior"))
                    Case "IGST" : share = gst
                    Case "CGST", "SGST" : share = gst / 2
                    Case Else : Continue For
                End Select
                If Val("" & r("amount")) < 0 Then share = -share
                Using cmd As New MySqlCommand("UPDATE bill_add_less_trans SET onamount=@on, amount=@a, outputamount=@a WHERE trnasid=@id AND billtransid=@b;", mySqlConn)
                    cmd.Parameters.AddWithValue("@on", Math.Round(taxable, 2))
                    cmd.Parameters.AddWithValue("@a", Math.Round(share, 2))
                    cmd.Parameters.AddWithValue("@id", r("trnasid"))
                    cmd.Parameters.AddWithValue("@b", pBillID)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Return True
        Catch ex As Exception
            ShowError("UpdateAddLessSpecialItems", ex)
        End Try
        Return False
    End Function

    ''' <summary>The value rounded to the nearest multiple of pRoundTo (5 gives 0, 5, 10...); pRoundTo 0 or less leaves it.</summary>
    Public Function GetRoundedValue(ByVal pValue As Double, ByVal pRoundTo As Integer) As Double
        If pRoundTo <= 0 Then Return pValue
        Return Math.Round(pValue / pRoundTo, MidpointRounding.AwayFromZero) * pRoundTo
    End Function
End Class

''' <summary>The modules whose transaction strings ConvertIDfromTransactionString reads.</summary>
Public Enum eModules
    Inward
    Outward
End Enum
