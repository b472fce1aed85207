Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the payment and receipt slips (101, 102) and the ledger (052) call.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' True when the voucher or bill (garretra.billid = pID of that menu type and company) has
    ''' been fixed in the ledger (partystatus = "1", set by the ledger's Fix command); a fixed
    ''' entry may no longer be changed or removed. The callers leave quietly on True.
    ''' </summary>
    Public Function IsFixedVoucher(ByVal pID As Integer, ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim v As Object = GetScalar("select count(*) from garretra where (billid=@p0) and (menutype=@p1) and (companyid=@p2) and (partystatus='1');", _
                                    mySqlConn, pID, pMenuType, pCompanyID)
        Return Val("" & v) > 0
    End Function

    ''' <summary>
    ''' A payment voucher whose cheque came back is replaced by a new one (newVoucherID). Bills
    ''' of the previous year that the returned voucher adjusted keep their adjustments in the
    ''' previous year's database: those bill add/less rows are moved to the new voucher there
    ''' too. Nothing happens when the previous year's database does not exist.
    ''' </summary>
    Public Sub ShiftPreviousYearAdjustedPaymentVoucher(ByVal pAcYear As String, ByVal retChequeVoucherID As Integer, ByVal newVoucherID As Integer, ByVal mySqlConn As MySqlConnection)
        Dim prevDB As String = GetPreviousYearDatabase(mySqlConn.Database, mySqlConn)
        If prevDB = "" Then Exit Sub
        Using cmd As New MySqlCommand("update `" & prevDB.Replace("`", "``") & "`.bill_add_less_trans set recpay_id=@new where (recpay_id=@old) and (TTYPE='BILL');", mySqlConn)
            cmd.Parameters.AddWithValue("@new", newVoucherID)
            cmd.Parameters.AddWithValue("@old", retChequeVoucherID)
            cmd.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>
    ''' The kind of an account from its accountmaster.AC_TR_TYPE code: CASH and BANK books, SALE
    ''' (debtors), PURC (creditors), BRKR (brokers); any other code reads as OTHERS.
    ''' </summary>
    Public Function GetAccountType(ByVal pAcID As Object, ByVal mySqlConn As MySqlConnection) As Enumerations.ACCOUNTTYPES
        Select Case ("" & GetScalar("select AC_TR_TYPE from accountmaster where (TrnasID=@p0);", mySqlConn, CInt(Val("" & pAcID)))).Trim.ToUpper
            Case "CASH" : Return Enumerations.ACCOUNTTYPES.CASH
            Case "BANK" : Return Enumerations.ACCOUNTTYPES.BANK
            Case "SALE" : Return Enumerations.ACCOUNTTYPES.DEBTORS
            Case "PURC" : Return Enumerations.ACCOUNTTYPES.CREDITORS
            Case "BRKR" : Return Enumerations.ACCOUNTTYPES.BROKER
        End Select
        Return Enumerations.ACCOUNTTYPES.OTHERS
    End Function

    ''' <summary>The student record of a student's account (accountmaster.studnt_id), 0 when none.</summary>
    Public Function GetAccountStudentID(ByVal pAcID As Object, ByVal mySqlConn As MySqlConnection) As Integer
        Return CInt(Val("" & GetScalar("select studnt_id from accountmaster where (TrnasID=@p0);", mySqlConn, CInt(Val("" & pAcID)))))
    End Function

    ''' <summary>
    ''' Adjustments still open on the party's unpaid bills (goods returned not yet set off, debit
    ''' or credit notes), one row per bill with a caption and a text for an alert window. With
    ''' pBillIDs (a comma list of bill ids) only those bills are looked at. pSales chooses sale
    ''' bills (menu types 200-299), else purchase bills.
    ''' </summary>
    Public Function GetAdjustmentAlearts(ByVal pSales As Boolean, ByVal pPartyID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pBillIDs As String) As DataTable
        Dim dt As New DataTable
        Dim ids As New List(Of Integer)
        For Each s As String In If(pBillIDs, "").Split(","c)
            If Val(s) > 0 Then ids.Add(CInt(Val(s)))
        Next
        Dim sql As String = "select Bill, (RG_AMT - RG_PAID) as RG_OPEN, DCNOTE from billmaster where (AcTrnasID=@party) and (CoID=@co) and (Upd='0') " & _
                            "and ((RG_AMT > RG_PAID) or (DCNOTE <> 0)) and " & If(pSales, "(MenuType between 200 and 299)", "(MenuType not between 200 and 299)")
        If ids.Count > 0 Then sql &= " and TrnasID in (" & String.Join(",", ids.ConvertAll(Function(i) i.ToString).ToArray) & ")"
        Using da As New MySqlDataAdapter(sql & " order by BillDate, Bill;", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@party", pPartyID)
            da.SelectCommand.Parameters.AddWithValue("@co", pCompanyID)
            Dim src As New DataTable
            da.Fill(src)
            dt.Columns.Add("caption", GetType(String))
            dt.Columns.Add("text", GetType(String))
            For Each r As DataRow In src.Rows
                Dim txt As New List(Of String)
                If Val("" & r("RG_OPEN")) > 0 Then txt.Add("Goods return " & Format(Val("" & r("RG_OPEN")), "0.00") & " not adjusted.")
                If Val("" & r("DCNOTE")) <> 0 Then txt.Add("Debit/credit note " & Format(Val("" & r("DCNOTE")), "0.00") & ".")
                dt.Rows.Add("Bill " & r("Bill").ToString, String.Join(" ", txt.ToArray))
            Next
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' A removed receipt or payment voucher (pVoucherID) of this year may have adjusted bills of
    ''' the previous year: with pRemove its bill adjustments kept in the previous year's database
    ''' are deleted as well. Nothing happens when that database does not exist.
    ''' </summary>
    Public Sub ChangePreviousYearBillData(ByVal pAcYear As String, ByVal pReceipt As Boolean, ByVal pCompanyID As Integer, ByVal pVoucherID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pRemove As Boolean)
        If Not pRemove Then Exit Sub
        Dim prevDB As String = GetPreviousYearDatabase(mySqlConn.Database, mySqlConn)
        If prevDB = "" Then Exit Sub
        Using cmd As New MySqlCommand("delete from `" & prevDB.Replace("`", "``") & "`.bill_add_less_trans where (recpay_id=@id) and (TTYPE='BILL') and (CompanyID=@co);", mySqlConn)
            cmd.Parameters.AddWithValue("@id", pVoucherID)
            cmd.Parameters.AddWithValue("@co", pCompanyID)
            cmd.ExecuteNonQuery()
        End Using
    End Sub


    ''' <summary>True when the account is locked (accountmaster.locked = 1): its ledger asks for the master password.</summary>
    Public Function IsMasterPasswordApplied(ByVal pAcID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Return Val("" & GetScalar("select locked from accountmaster where (TrnasID=@p0);", mySqlConn, pAcID)) = 1
    End Function

    ''' <summary>
    ''' The accounts offered in the ledger's account box: trnasid, acname, address, city, phone
    ''' and the balance in the given companies (a comma list of company ids). With pAgentParties
    ''' only the parties having agency entries in those companies are listed.
    ''' </summary>
    Public Function GetSearchLookUpLedgerData(ByVal pCompanyIDs As String, ByVal pAgentParties As Boolean, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim ids As New List(Of String)
        For Each s As String In If(pCompanyIDs, "").Split(","c)
            If Val(s) > 0 Then ids.Add(CInt(Val(s)).ToString)
        Next
        Dim coList As String = If(ids.Count = 0, "0", String.Join(",", ids.ToArray))
        Dim sql As String = "select a.TrnasID as trnasid, a.AcName as acname, " & _
                            "trim(concat(ifnull(a.AcFlatNo,''),' ',ifnull(a.AcStreetRd,''),' ',ifnull(a.AcOthers,''))) as address, " & _
                            "ifnull(a.cityname,'') as city, ifnull(a.AcPhone,'') as phone, " & _
                            "(select ifnull(sum(g.DrAmount),0)-ifnull(sum(g.CrAmount),0) from garretra g where g.AcTrnasID=a.TrnasID and g.CompanyID in (" & coList & ")) as balance " & _
                            "from accountmaster a "
        If pAgentParties Then sql &= "where a.TrnasID in (select ga.AcTrnasID from garretra_agency ga where ga.CompanyID in (" & coList & ")) "
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql & "order by a.AcName;", mySqlConn)
            da.Fill(dt)
        End Using
        Return dt
    End Function


    ''' <summary>
    ''' Makes sure the company has its row of final-account settings (table final: the closing
    ''' stock, trading, capital and profit and loss accounts), empty when new.
    ''' </summary>
    Public Sub CheckFinalAccounts(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection)
        If Val("" & GetScalar("select count(*) from final where (co_id=@p0);", mySqlConn, pCompanyID)) = 0 Then
            Using cmd As New MySqlCommand("insert into final (co_id, cl_acid, tm_acid, cap_acid, pl_acid, stock) values (@co, 0, 0, 0, 0, '0');", mySqlConn)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                cmd.ExecuteNonQuery()
            End Using
        End If
    End Sub

    ''' <summary>The company's row of companymaster (empty table when there is none).</summary>
    Public Function GetCompanyMasterData(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("select * from companymaster where (TrnasID=@co);", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@co", pCompanyID)
            da.Fill(dt)
        End Using
        Return dt
    End Function

End Class
