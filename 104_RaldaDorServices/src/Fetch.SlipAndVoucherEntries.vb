' Reads receipt/payment slips and vouchers from MySQL, along with their bill-level detail, bill
' add/less lines, bill reservations and menu accounts. Each method builds one SQL string and fills
' a DataTable or DataSet through a MySqlDataAdapter, or reads with a data reader. On any exception
' it passes the message and its own name to Exceptions and returns whatever was filled, so callers
' get an empty or partial result instead of an exception. Some methods use the caller's
' connection, some open their own from dbConnBuildr.ConnectionString, and the ones with an
' Optional connection do either. Only LoadBillAddLessTransactions writes: when a bill has no
' stored add/less rows, it has AddBillAddLess insert them from garretra and then reload.
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "Variable"

#End Region

#Region "Query"

    ''' <summary>
    ''' Header rows of one slip: recdtrn joined to accountmaster twice, once for the menu (main)
    ''' account and once for the party account. Both joins are INNER, so a line whose mnuAcTransID
    ''' or AcTransID has no accountmaster row is dropped, unlike GetVhEntries, which keeps it. The
    ''' slip number is bound as a parameter, while company and menu type are concatenated into the
    ''' SQL as integers.
    ''' </summary>
    Public Function GetSlipEntries(ByVal pslipno As String, ByVal companyid As Integer, ByVal menutype As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT MENU_AC.AcName AS MENU_ACC,MENU_AC.TrnasID AS MENU_ACC_ID,PARTY_AC.AcName AS PARTY_ACC, PARTY_AC.TrnasID AS PARTY_ACC_ID,recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType, " &
            "recdtrn.mnuAcTransID,recdtrn.AcTransID,recdtrn.GCODE,recdtrn.CompanyID,recdtrn.TransDate, " &
            "recdtrn.PartEntry, recdtrn.UserID, recdtrn.CreatedOn, recdtrn.Amount, recdtrn.Remarks, recdtrn.slip, " &
            "recdtrn.BANK,recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT,recdtrn.ROW_ID FROM recdtrn " &
            "INNER JOIN accountmaster MENU_AC ON (recdtrn.mnuAcTransID = MENU_AC.TrnasID) " &
            "INNER JOIN accountmaster PARTY_AC ON (recdtrn.AcTransID = PARTY_AC.TrnasID) " &
            "WHERE (recdtrn.SlipNo = @pslipno) AND (recdtrn.CompanyID =" & companyid & ") AND (recdtrn.mnuType=" & menutype & ");"

        Try
            Using Adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                Adp.SelectCommand.Parameters.AddWithValue("@pslipno", pslipno)
                Adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipEntries")
        End Try

        ' If the fill failed, dt holds only the rows read before the error, usually none, and no
        ' error reaches the caller.
        Return dt
    End Function

    ''' <summary>
    ''' Receipt detail of a slip, selected by recdtrn_trans.SLIP and ordered by TrnasID. TOT_REC_AMT
    ''' is the bill's RecPayAmount minus this line's CrAmount, which is what was received apart from
    ''' this line. BALANCE is NetAmount - RG_AMT - TOT_REC_AMT; for example, NetAmount 1000, RG_AMT
    ''' 50, RecPayAmount 600 and CrAmount 200 give TOT_REC_AMT 400 and BALANCE 550. TDS comes from
    ''' the LEFT JOIN and is 0 when the bill has no TDS row; here it is returned but not subtracted
    ''' from BALANCE. More than one TDS row for a bill repeats that bill's line.
    ''' </summary>
    Public Function GetSlipRecTransEntries(ByVal slipid As String, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY,IFNULL(bill_add_less_trans.Amount, 0) AS TDS, billmaster.NetAmount AS BAMT,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.CrAmount) AS TOT_REC_AMT, recdtrn_trans.CrAmount AS REC_AMT,(billmaster.NetAmount - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.CrAmount)) AS BALANCE, recdtrn_trans.*,menumaster.MenuType AS MENUTYPE,menumaster.TemplateID AS EPTID FROM recdtrn_trans " &
            "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
            "LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID AND bill_add_less_trans.`Behavior`='TDS') " &
            "WHERE(recdtrn_trans.SLIP = @slipid) " &
            "ORDER BY recdtrn_trans.TrnasID;"
        Try
            Using adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                adp.SelectCommand.Parameters.AddWithValue("@slipid", slipid)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipRecTransEntries")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Payment version of GetSlipRecTransEntries: it uses DrAmount in place of CrAmount, and
    ''' BALANCE also subtracts TDS. For example, NetAmount 1000, TDS 20, RG_AMT 50, RecPayAmount 600
    ''' and DrAmount 200 give TOT_PAY_AMT 400 and BALANCE 1000 - 20 - 50 - 400 = 530. Rows are
    ''' selected by recdtrn_trans.SLIP as a bound parameter and ordered by TrnasID.
    ''' </summary>
    Public Function GetSlipPayTransEntries(ByVal slipid As String, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY,IFNULL(bill_add_less_trans.Amount, 0) AS TDS, billmaster.NetAmount AS BAMT,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.DrAmount) AS TOT_PAY_AMT, recdtrn_trans.DrAmount AS PAY_AMT,(billmaster.NetAmount - IFNULL(bill_add_less_trans.Amount, 0) - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.DrAmount)) AS BALANCE, recdtrn_trans.*,menumaster.MenuType AS MENUTYPE,menumaster.TemplateID AS EPTID FROM recdtrn_trans " &
            "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
            "LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID AND bill_add_less_trans.`Behavior`='TDS') " &
            "WHERE(recdtrn_trans.SLIP = @slipid) " &
            "ORDER BY recdtrn_trans.TrnasID;"
        Try
            Using adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                adp.SelectCommand.Parameters.AddWithValue("@slipid", slipid)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipPayTransEntries")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Header rows of one voucher, selected by VoucherNo, company and menu type, all concatenated
    ''' as integers. The party join is LEFT, so a line whose party account is missing is still
    ''' returned, with PARTY_ACC '[ACCOUNT NOT FOUND]' and PARTY_ACC_ID 0. The menu account join
    ''' stays INNER. It also returns the alias, auto-post, cheque-return and transaction-type
    ''' columns that GetSlipEntries leaves out.
    ''' </summary>
    Public Function GetVhEntries(ByVal pvhno As Integer, ByVal companyid As Integer, ByVal menutype As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT MENU_AC.AcName AS MENU_ACC,MENU_AC.TrnasID AS MENU_ACC_ID,IFNULL(PARTY_AC.AcName,'[ACCOUNT NOT FOUND]') AS PARTY_ACC, IFNULL(PARTY_AC.TrnasID,0) AS PARTY_ACC_ID,recdtrn.TrnasID,recdtrn.VoucherNo,recdtrn.SlipNo,recdtrn.mnuType, " &
            "recdtrn.mnuAcTransID,recdtrn.AcTransID,recdtrn.GCODE,recdtrn.CompanyID,recdtrn.TransDate, " &
            "recdtrn.PartEntry, recdtrn.UserID, recdtrn.CreatedOn, recdtrn.Amount, recdtrn.Remarks, recdtrn.slip, " &
            "recdtrn.BANK,recdtrn.BNO,recdtrn.CHQ_NO,recdtrn.CHQ_DT,recdtrn.ROW_ID,recdtrn.ACALIAS,recdtrn.AUTO_POST,recdtrn.CHQ_RET,recdtrn.CHQRET_VHID,recdtrn.txntype,recdtrn.instdate FROM recdtrn " &
            "INNER JOIN accountmaster MENU_AC ON (recdtrn.mnuAcTransID = MENU_AC.TrnasID) " &
            "left JOIN accountmaster PARTY_AC ON (recdtrn.AcTransID = PARTY_AC.TrnasID) " &
            "WHERE (recdtrn.VoucherNo =" & pvhno & ") And (recdtrn.CompanyID =" & companyid & ") And (recdtrn.mnuType=" & menutype & ");"
        Try
            Using Adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                Adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVhEntries")
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Receipt detail for a voucher line. Rows are matched on recdtrn_trans.SlipID and oldslipno =
    ''' rowid, not on the SLIP column the slip versions use. TOT_REC_AMT, REC_AMT and BALANCE are
    ''' worked out exactly as in GetSlipRecTransEntries, with TDS returned but not subtracted.
    ''' </summary>
    Public Function GetVhRecTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY,IFNULL(bill_add_less_trans.Amount, 0) AS TDS, billmaster.NetAmount AS BAMT,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.CrAmount) AS TOT_REC_AMT, recdtrn_trans.CrAmount AS REC_AMT,(billmaster.NetAmount - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.CrAmount)) AS BALANCE, recdtrn_trans.*,menumaster.MenuType AS MENUTYPE,menumaster.TemplateID AS EPTID FROM recdtrn_trans " &
            "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
            "LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID And bill_add_less_trans.`Behavior`='TDS') " &
            "WHERE(recdtrn_trans.SlipID =" & slipid & " AND oldslipno=" & rowid & ") " &
            "ORDER BY recdtrn_trans.TrnasID;"
        Try
            Using adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVhRecTransEntries")
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Payment detail for a voucher line, selected on SlipID and oldslipno like
    ''' GetVhRecTransEntries. Its DrAmount-based TOT_PAY_AMT and TDS-inclusive BALANCE match
    ''' GetSlipPayTransEntries.
    ''' </summary>
    Public Function GetVhPayTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim SQLQuery As String = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY,IFNULL(bill_add_less_trans.Amount, 0) AS TDS, billmaster.NetAmount AS BAMT,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.DrAmount) AS TOT_PAY_AMT, recdtrn_trans.DrAmount AS PAY_AMT,(billmaster.NetAmount - IFNULL(bill_add_less_trans.Amount, 0) - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.DrAmount)) AS BALANCE, recdtrn_trans.*,menumaster.MenuType AS MENUTYPE,menumaster.TemplateID AS EPTID FROM recdtrn_trans " &
            "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
            "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " &
            "LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID AND bill_add_less_trans.`Behavior`='TDS') " &
            "WHERE(recdtrn_trans.SlipID =" & slipid & " AND oldslipno=" & rowid & ") " &
            "ORDER BY recdtrn_trans.TrnasID;"
        Try
            Using adp As New MySqlDataAdapter(SQLQuery, mysqlconn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVhPayTransEntries")
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Loads the bill's add/less rows whose TTYPE starts with B, in SrNo order. If there are
    ''' none, it tries to create them from garretra and returns the reloaded rows. It uses the given
    ''' connection, or opens and closes its own.
    ''' </summary>
    Public Function LoadBillAddLessTransactions(BillTransactionID As Integer, coid As Integer,
                                                Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet
        ' The TTYPE LIKE 'B%' filter matches the 'BILL' rows that AddBillAddLess inserts. Qry is
        ' passed on so that the reload after inserting uses the same filter and the same SrNo
        ' order.
        Dim Qry As String = "SELECT * FROM bill_add_less_trans WHERE bill_add_less_trans.BillTransID =" & BillTransactionID & " AND (TTYPE LIKE 'B%' ) ORDER BY bill_add_less_trans.SrNo;"

        Try
            ' Both branches do the same work. In the second branch, the inserts and the reload run
            ' on the locally opened connection before it is disposed.
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(Qry, mysqlConn)
                    adp.Fill(ds)
                End Using
                ' Nothing stored for this bill yet, so build the rows from the bill's garretra
                ' lines.
                If ds.Tables(0).Rows.Count = 0 Then
                    ds = AddBillAddLess(BillTransactionID, coid, Qry, mysqlConn)
                End If
            Else
                Using conn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    conn.Open()

                    Using adp As New MySqlDataAdapter(Qry, conn)
                        adp.Fill(ds)
                    End Using
                    If ds.Tables(0).Rows.Count = 0 Then
                        ds = AddBillAddLess(BillTransactionID, coid, Qry, conn)
                    End If
                End Using
            End If
        Catch ex As Exception
            ' A failure before Fill creates a table leaves ds without tables, so a caller reading
            ' Tables(0) should expect that case.
            Exceptions(ex.Message, "LoadBillAddLessTransactions")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Inserts one bill_add_less_trans row per qualifying garretra line through the
    ''' Insert_bill_add_less_trans stored procedure. It then re-runs the caller's load query on the
    ''' same connection and returns those stored rows. When nothing qualifies, it returns a DataSet
    ''' with one empty table, so the caller's Tables(0) still works.
    ''' </summary>
    Private Function AddBillAddLess(billid As Integer, coid As Integer, Qry As String,
                                    conn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim strsql As String = ""
        Dim mycmd As New MySqlCommand
        Dim srno As Integer = 0
        Try
            ' Picks the bill-level add/less lines of garretra (RecType 1, AL_TYPE 'BILL', ALCode >
            ' 0) with their master settings. The join to bill_add_less_trans is on bill id
            ' only. With HAVING balid = -1, an existing row of any TTYPE for the bill stops
            ' every line from being added. ALAMT is the size of the Dr/Cr difference; its sign
            ' comes from the behaviour below.
            strsql = "select garretra.`ALCode` AS ALID,garretra.`ALRate` AS ALRATE,garretra.`ALOnAmount` AS ALONAMT,abs(garretra.`DrAmount`-garretra.`CrAmount`) as ALAMT, ifnull(bill_add_less_trans.`ALTransID`,-1) as balid,addless_master.* from GARRETRA left join `addless_master` on (garretra.`ALCode`=addless_master.`TrnasID`) LEFT JOIN `bill_add_less_trans` on (bill_add_less_trans.`BillTransID`=garretra.`BillID`) " &
                "where (garretra.`RecType`=1) and (garretra.`BillID`=" & billid & ") and (garretra.CompanyID=" & coid & ") AND (garretra.AL_TYPE='BILL') and (garretra.`ALCode`>0) HAVING (balid=-1) order by garretra.`TrnasID`;"

            dt = ExecuteQuery(strsql, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                ' One command is reused for every row. Its parameters are cleared after each
                ' execute, so the next row does not add the same names a second time.
                With mycmd
                    .CommandText = "Insert_bill_add_less_trans"
                    .CommandType = CommandType.StoredProcedure
                    .Connection = conn
                End With
                For Each row As DataRow In dt.Rows
                    ' SrNo runs 1, 2, 3... in garretra TrnasID order, which the load query sorts
                    ' by.
                    srno += 1
                    With mycmd
                        .Parameters.AddWithValue("pTrnasID", GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                        .Parameters.AddWithValue("pBillTransID", billid)
                        .Parameters.AddWithValue("pSrNo", srno)
                        ' ALDescptn, ALBehavior, ALFormula, ALCalWithBillAmt, ALSourceVal,
                        ' ALOutput, TrnasID and AcTrnasID come from addless_master.*. The garretra
                        ' values are read only through the ALID, ALRATE, ALONAMT and ALAMT
                        ' aliases.
                        .Parameters.AddWithValue("pDescription", row("ALDescptn"))
                        .Parameters.AddWithValue("pRateAmount", row("ALRATE"))
                        .Parameters.AddWithValue("pOnAmount", row("ALONAMT"))
                        .Parameters.AddWithValue("pAmount", row("ALAMT"))
                        .Parameters.AddWithValue("pRemark", "")
                        ' Only LESS and TDS, compared upper-case, take the amount off the base;
                        ' every other behaviour adds it. For example, ALONAMT 1000 and ALAMT 18
                        ' give 982 for LESS or TDS and 1018 for anything else. ALAMT is
                        ' non-negative because of the abs() in the query.
                        Select Case (row("ALBehavior").ToString.ToUpper)
                            Case "LESS", "TDS"
                                .Parameters.AddWithValue("pOutPutAmount", Val(row("ALONAMT")) - row("ALAMT"))
                            Case Else
                                .Parameters.AddWithValue("pOutPutAmount", Val(row("ALONAMT")) + row("ALAMT"))
                        End Select
                        ' Here TrnasID and AcTrnasID are the add/less master's own id and its
                        ' account, not garretra's.
                        .Parameters.AddWithValue("pALTransID", row("TrnasID"))
                        .Parameters.AddWithValue("pACTransID", row("AcTrnasID"))
                        .Parameters.AddWithValue("pExpression", row("ALFormula"))
                        .Parameters.AddWithValue("pBehavior", row("ALBehavior"))
                        .Parameters.AddWithValue("pCalWithBill", row("ALCalWithBillAmt"))
                        .Parameters.AddWithValue("pSourceValue", row("ALSourceVal"))
                        .Parameters.AddWithValue("pALOutPut", row("ALOutput"))
                        .Parameters.AddWithValue("pCompanyID", coid)
                        ' Every inserted row gets the fixed values PostInAccount "1", TTYPE "BILL"
                        ' and recpay id 0.
                        .Parameters.AddWithValue("pPostInAccount", "1")
                        .Parameters.AddWithValue("pTTYPE", "BILL")
                        .Parameters.AddWithValue("precpay_id", 0)

                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End With
                Next
                ' The reload returns the stored rows in bill_add_less_trans's own columns, which
                ' are not the same as the garretra-shaped rows in dt.
                ds = ExecuteQuery(Qry, conn)
            Else
                ' This empty table keeps Tables(0) valid for LoadBillAddLessTransactions and its
                ' callers when nothing was inserted.
                ds.Tables.Add()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AddBillAddLess")
        Finally
            dt.Dispose()
            mycmd.Dispose()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Looks up a billmaster TrnasID for a company and menu type on its own connection. When
    ''' several bills match, the last one read wins. The result is 0 when none match, when the value
    ''' is null, or when the query fails.
    ''' </summary>
    Public Function SearchBillInAccount(mnuType As Integer, CoID As Integer) As Integer
        Dim TransID As Integer = 0
        Dim sqlreader As MySqlDataReader = Nothing
        Dim SQLQuery As String = "SELECT TrnasID FROM billmaster WHERE CoID=" & CoID & " AND MenuType=" & mnuType & ";"
        Try
            Using mysqlconn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SQLQuery, mysqlconn)
                    sqlreader = mysqlcmd.ExecuteReader
                    If sqlreader.HasRows Then
                        While sqlreader.Read
                            If Not sqlreader.IsDBNull(0) Then
                                TransID = sqlreader.Item("TrnasID")
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SearchBillInAccount")
        Finally
            ' The reader is closed here, so this also happens when reading throws.
            If Not IsNothing(sqlreader) Then sqlreader.Close()
        End Try

        Return TransID
    End Function

    ''' <summary>
    ''' Lists reservation rows for one bill or slip id, menu type and company. The id is bound as a
    ''' parameter; the menu type and company are concatenated. The LEFT JOIN keeps a reservation
    ''' whose user is missing from usermster; its UserName is then null.
    ''' </summary>
    Public Function SearchReservedBillsOrSlips(ByVal BillOrSlipID As String, ByVal mnuType As Integer, ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet
        ' usermster is in another schema, whose name is GetDBPrefix followed by "defaultsas". The
        ' prefix is inserted into all three references to it in the query.
        Dim DBPrefix As String = GetDBPrefix
        Dim Qry As String = "SELECT billreservation.TrnasID,billreservation.BillID,billreservation.PCName,billreservation.drvSerial," &
        DBPrefix & "defaultsas.usermster.uname as UserName FROM billreservation LEFT OUTER JOIN " & DBPrefix & "defaultsas.usermster ON (billreservation.UserID = " & DBPrefix & "defaultsas.usermster.uid) WHERE billreservation.mnuType = " & mnuType & " AND billreservation.BillID = @BillOrSlipID AND billreservation.CompanyID = " & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using Adp As New MySqlDataAdapter(Qry, mysqlConn)
                    Adp.SelectCommand.Parameters.AddWithValue("@BillOrSlipID", BillOrSlipID)
                    Adp.Fill(ds)
                End Using
            Else
                Using conn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    conn.Open()

                    Using Adp As New MySqlDataAdapter(Qry, conn)
                        Adp.SelectCommand.Parameters.AddWithValue("@BillOrSlipID", BillOrSlipID)
                        Adp.Fill(ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchReservedBillsOrSlips")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reads the menumaster row for a menu type and company, with its account name and id. It
    ''' always opens its own connection. The INNER JOIN returns no rows for a menu whose AcTrnasID
    ''' has no accountmaster row.
    ''' </summary>
    Public Function GetMenuDetailFromMenuType(mnuType As Integer, CompanyID As Integer) As DataSet
        Dim ds As New DataSet
        Dim Qry As String = "SELECT accountmaster.AcName,accountmaster.TrnasID AS ACTransID,menumaster.TrnasID,menumaster.MenuDesc,menumaster.ShowAsMenu,menumaster.TemplateID FROM menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) WHERE menumaster.MenuType =" & mnuType & " AND menumaster.CompanyID = " & CompanyID & ";"

        Try
            Using mysqlConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()

                Using Adp As New MySqlDataAdapter(Qry, mysqlConn)
                    Adp.Fill(ds)
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuDetailFromMenuType")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Main (menu) account of a voucher. It returns one row for each recdtrn line of that voucher,
    ''' so the same account can appear several times, and an empty table when there are no lines.
    ''' </summary>
    Public Function GetRecPayMainAccount(VoucherNo As Integer, mnuType As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet
        Dim Qry As String = "SELECT `accountmaster`.AcName,`accountmaster`.TrnasID FROM `recdtrn` INNER JOIN `accountmaster` ON (`recdtrn`.mnuAcTransID = `accountmaster`.TrnasID) WHERE `recdtrn`.VoucherNo = " & VoucherNo & " AND `recdtrn`.mnuType = " & mnuType & " AND `recdtrn`.CompanyID = " & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using adp As New MySqlDataAdapter(Qry, mysqlConn)
                    adp.Fill(ds)
                End Using

            Else
                Using conn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    conn.Open()

                    Using adp As New MySqlDataAdapter(Qry, conn)
                        adp.Fill(ds)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetRecPayMainAccount")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' This overload finds a single recdtrn line by its TrnasID, which is the value passed as
    ''' slipid. It also returns that line's mnuType and VoucherNo, and it needs a connection from
    ''' the caller.
    ''' </summary>
    Public Function GetRecPayMainAccount(slipid As Integer, mysqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim Qry As String = "SELECT `accountmaster`.AcName,`accountmaster`.TrnasID, recdtrn.mnuType,recdtrn.VoucherNo FROM `recdtrn` INNER JOIN `accountmaster` ON (`recdtrn`.mnuAcTransID = `accountmaster`.TrnasID) WHERE `recdtrn`.TrnasID= " & slipid & ";"
        Try
            Using adp As New MySqlDataAdapter(Qry, mysqlConn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRecPayMainAccount")
        Finally

        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Purchase bills are menu types 100–199 and sales bills 200–299. All matches any menu
    ''' type. Any other BillOf value leaves the query empty, and 0 is returned. When several garretra
    ''' lines match, the last one read wins. 0 also means not found or failed.
    ''' </summary>
    Public Function GetBillID(Bilof As BillOf, BillNo As String) As Integer
        Dim BillID As Integer = 0
        Dim sqlreader As MySqlDataReader = Nothing
        Dim SQLQuery As String = ""
        ' There is no Case Else, so any other BillOf value leaves SQLQuery empty and the method
        ' falls through to the 0 described above.
        Select Case Bilof
            Case BillOf.All
                SQLQuery = "SELECT BillID FROM garretra WHERE Bill=@BillNo;"
            Case BillOf.Purchase
                SQLQuery = "SELECT BillID FROM garretra WHERE MenuType >=100 and MenuType <=199 AND Bill=@BillNo;"
            Case BillOf.Sales
                SQLQuery = "SELECT BillID FROM garretra WHERE MenuType >=200 and MenuType <=299 AND Bill=@BillNo;"
        End Select
        Try
            ' Like SearchBillInAccount, it opens a fresh connection for each call rather than
            ' taking one from the caller.
            Using mysqlconn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlcmd As New MySqlCommand(SQLQuery, mysqlconn)
                    mysqlcmd.Parameters.AddWithValue("@BillNo", BillNo)
                    sqlreader = mysqlcmd.ExecuteReader
                    If sqlreader.HasRows Then
                        While sqlreader.Read
                            If Not sqlreader.IsDBNull(0) Then
                                BillID = sqlreader.Item("BillID")
                            End If
                        End While
                    End If
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillID")
        Finally
            If Not IsNothing(sqlreader) Then sqlreader.Close()
        End Try

        Return BillID
    End Function

#End Region

End Class
