' Supplies the data behind receipt and payment entry by running MySQL SELECTs against billmaster,
' recdtrn, recdtrn_trans and the bill detail tables. It covers per-bill totals and earlier
' allocations, the open bills and balances for an account, checks for a bill number already tied
' to another slip, TDS lines, and the last bill or slip number. Each method builds its SQL text
' and fills a DataTable or DataSet, or reads through a MySqlDataReader. On an exception it passes
' the message and its own name to Me.Exceptions and returns whatever was gathered, often an empty
' container. Receipts and payments differ by TypeID -1 or -2 on recdtrn_trans and by
' billmaster.MenuType range 200–299 or 100–199.
Imports GARRETRA.Core
Imports GARRETRA.Validator.Interface
Imports System
Imports System.Text
Imports MySql.Data.MySqlClient

Partial Public Class Fetch
    Inherits GARRETRA.Core.ObjectDisposeClass

    ''' <summary>
    ''' Returns one row for the bill: TOT_AL, the sum of ALOutPut over all of its recdtrn_trans
    ''' rows, and TOT_REC, the sum of CrAmount over its TypeID -1 rows. For example, rows (ALOutPut
    ''' 10, Cr 100, TypeID -1) and (ALOutPut 5, Cr 50, TypeID -2) give TOT_AL 15 and TOT_REC 100.
    ''' </summary>
    Public Function GetReceiptDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        ' The WHERE plus GROUP BY on a single BillID gives at most one row, and no row at all when
        ' the bill has no recdtrn_trans entries. The IFNULL defaults therefore only cover NULL
        ' sums, not a missing bill, so callers must handle an empty table.
        Dim Query As String = "SELECT IFNULL(SUM(recdtrn_trans.ALOutPut),0) AS TOT_AL, IFNULL((SELECT SUM(recdtrn_trans.CrAmount) FROM recdtrn_trans WHERE recdtrn_trans.TypeID=-1 AND (recdtrn_trans.BillID =" & pbillid & ")),0) AS TOT_REC FROM recdtrn_trans WHERE recdtrn_trans.BillID =" & pbillid & " GROUP BY recdtrn_trans.BillID;"
        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                dataadapter.Fill(dt)
            End Using
        Catch ex As Exception
            ' On failure the table is still returned, empty or partly filled.
            Me.Exceptions(ex.Message, "GetReceiptDetails")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Mirrors GetReceiptDetails for payments. TOT_AL sums ALOutPut over every row of the bill,
    ''' while TOT_PAY sums DrAmount only over TypeID -2 rows. With the same sample rows it gives
    ''' TOT_AL 15 and a TOT_PAY equal to the Dr amount of the second row.
    ''' </summary>
    Public Function GetPaymentDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        ' As with receipts, a bill with no transaction rows yields an empty table rather than a
        ' row of zeros.
        Dim Query As String = "SELECT IFNULL(SUM(recdtrn_trans.ALOutPut),0) AS TOT_AL, IFNULL((SELECT SUM(recdtrn_trans.DrAmount) FROM recdtrn_trans WHERE recdtrn_trans.TypeID=-2 AND (recdtrn_trans.BillID =" & pbillid & ")),0) AS TOT_PAY FROM recdtrn_trans WHERE recdtrn_trans.BillID =" & pbillid & " GROUP BY recdtrn_trans.BillID;"
        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                dataadapter.Fill(dt)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetPaymentDetails")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Lists the earlier receipt lines (TypeID -1) or payment lines (TypeID -2) allocated to a
    ''' bill, with cheque number, date, bank and both amount columns. The rows are ordered by
    ''' voucher number and then by cheque or bill date.
    ''' </summary>
    Public Function GetPreviousRecPay(ByVal billid As Integer, ByVal mysqlconn As MySqlConnection, ByVal IsthisReceipt As Boolean, ByVal coid As Integer) As DataTable
        Dim dt As New DataTable
        ' The company filter sits in the ON clause of an INNER JOIN, so lines whose slip belongs
        ' to another company are dropped rather than returned with NULL slip fields.
        Dim Query As String = "SELECT recdtrn.VoucherNo,recdtrn_trans.`BillOrCheqNo` AS CH_NO,recdtrn_trans.`BillOrChqDate` AS CH_DATE, " &
                              "recdtrn_trans.`bankname` AS BANK,recdtrn_trans.`CrAmount` as REC_AMT,recdtrn_trans.`DrAmount` as PAY_AMT, " &
                              "recdtrn.`mnuType`,recdtrn.`CompanyID`,recdtrn.`SlipNo` FROM recdtrn_trans INNER JOIN `recdtrn` ON (recdtrn_trans.SlipID = `recdtrn`.TrnasID " &
                              "AND recdtrn.CompanyID=" & coid & ") WHERE (recdtrn_trans.BillID = " & billid & ") AND (recdtrn_trans.TypeID =" & IIf(IsthisReceipt = True, -1, -2) & ") ORDER BY VoucherNo,BillOrChqDate;"
        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                dataadapter.Fill(dt)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetPreviousRecPay")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Looks up the bill number among live bills (Upd = '0') of the company in the MenuType range
    ''' for the given bill type, and reports the voucher, slip and date of the slip each one is
    ''' linked to.
    ''' </summary>
    Public Function GetBillStatusForReceiptOrPayment(ByVal EnumBillType As BillTypeEnum, ByVal Bill As String, ByVal CompanyID As Integer, ByVal CurrentSlipVoucherTransID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim ds As New DataSet
        Dim Query As String = ""
        ' Any BillTypeEnum value other than Receipt or Payment leaves Query empty.
        Select Case EnumBillType
            Case BillTypeEnum.Receipt
                ' Although recdtrn is LEFT joined, the WHERE test on recdtrn.TrnasID rejects rows
                ' where it is NULL. Only bills already linked to a slip other than
                ' CurrentSlipVoucherTransID come back, and an empty result means the bill number
                ' is not tied to any other slip.
                Query = "SELECT recdtrn.VoucherNo AS VOUCHER,recdtrn.SlipNo AS SLIP,billmaster.Bill AS BILL,recdtrn.TransDate AS DATED,billmaster.MenuType AS BILLMENUTYPE,recdtrn.mnuType," &
                "billmaster.TrnasID FROM billmaster LEFT OUTER JOIN recdtrn ON (billmaster.SlipVoucher = recdtrn.TrnasID) WHERE billmaster.Bill = @Bill AND " &
                "billmaster.MenuType BETWEEN 200 AND 299 AND billmaster.CoID = " & CompanyID & " AND billmaster.Upd = '0' " &
                "AND recdtrn.TrnasID <> " & CurrentSlipVoucherTransID & ";"
            Case BillTypeEnum.Payment 'PAYMENT VOUCHER
                Query = "SELECT recdtrn.VoucherNo AS VOUCHER,recdtrn.SlipNo AS SLIP,billmaster.Bill AS BILL,recdtrn.TransDate AS DATED,billmaster.MenuType AS BILLMENUTYPE,recdtrn.mnuType," &
                "billmaster.TrnasID FROM billmaster LEFT OUTER JOIN recdtrn ON (billmaster.SlipVoucher = recdtrn.TrnasID) WHERE billmaster.Bill = @Bill AND " &
                "billmaster.MenuType BETWEEN 100 AND 199 AND billmaster.CoID = " & CompanyID & " AND billmaster.Upd = '0'" &
                " AND recdtrn.TrnasID <> " & CurrentSlipVoucherTransID & ";"
        End Select
        Try
            ' A supplied connection is used as it stands; DataAdapter.Fill opens a closed
            ' connection for the call and restores its state afterwards.
            If Not IsNothing(mysqlConn) Then
                Using dataadapter As New MySqlDataAdapter(Query, mysqlConn)
                    ' The bill number is bound as a parameter, and Nothing is sent as an empty
                    ' string.
                    dataadapter.SelectCommand.Parameters.AddWithValue("@Bill", If(Bill, ""))
                    dataadapter.Fill(ds)
                End Using
            Else
                ' Without a caller connection, a private one is opened from
                ' dbConnBuildr.ConnectionString and disposed when the Using block ends.
                Using localConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using dataadapter As New MySqlDataAdapter(Query, localConn)
                        dataadapter.SelectCommand.Parameters.AddWithValue("@Bill", If(Bill, ""))
                        dataadapter.Fill(ds)
                    End Using
                End Using
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetBillStatusForReceiptOrPayment")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Does the same other-slip check as GetBillStatusForReceiptOrPayment, for bills with MenuType
    ''' 10001–10999. The connection is required here, and the rows returned follow the same rule:
    ''' only bills linked to a slip other than CurrentSlipVoucherTransID appear.
    ''' </summary>
    Public Function GetBillStatusForReceiptOrPayment_Agency(ByVal Bill As String, ByVal CompanyID As Integer,
                                                            ByVal CurrentSlipVoucherTransID As Integer, ByVal mysqlConn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim Query As String = ""
        Query = "SELECT recdtrn.VoucherNo AS VOUCHER,recdtrn.SlipNo AS SLIP,billmaster.Bill AS BILL,recdtrn.TransDate AS DATED,billmaster.MenuType AS BILLMENUTYPE,recdtrn.mnuType," &
        "billmaster.TrnasID FROM billmaster LEFT OUTER JOIN recdtrn ON (billmaster.SlipVoucher = recdtrn.TrnasID) WHERE billmaster.Bill = @Bill AND " &
        "billmaster.MenuType BETWEEN 10001 AND 10999 AND billmaster.CoID = " & CompanyID & " AND billmaster.Upd = '0' " &
        "AND recdtrn.TrnasID <> " & CurrentSlipVoucherTransID & ";"
        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlConn)
                dataadapter.SelectCommand.Parameters.AddWithValue("@Bill", If(Bill, ""))
                dataadapter.Fill(ds)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetBillStatusForReceiptOrPayment_Agency")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Lists the live bills of one account and company dated on or before RecPayDate, one row per
    ''' bill, with broker name, TDS amount, total pieces and quantity, and a Balance. Receipts take
    ''' bills with MenuType 200–299; any other TransactionType takes 100–199.
    ''' </summary>
    Public Function GetBillsForReceiptOrPayment(ByVal TransType As TransactionType, ByVal mAccountID As Integer, ByVal CompanyID As Integer,
                                                ByVal RecPayDate As Date, ByVal mysqlconn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        Dim Query As String = ""
        If TransType = TransactionType.Receipts Then
            ' Balance is NetAmount minus RecPayAmount plus the Dr and Cr amounts on the bill's own
            ' SlipVoucher slip, leaving out BillID -1 and 'SELECT BILL' lines. For example,
            ' NetAmount 1000, RecPayAmount 600 and a slip line with Cr 200 give 1000 - 600 + 200 =
            ' 600. The btrans and bill_add_less_trans joins multiply rows, and GROUP BY folds them
            ' back to one per bill. TotalPcs, TotalQty and TDSAmount come from their own
            ' subqueries, so that multiplication does not inflate them.
            Query = "SELECT accountmaster.AcName AS BrokerName,billmaster.TrnasID,billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.PayDays," &
            "billmaster.Remarks,billmaster.NetAmount, billmaster.NetAmount - `billmaster`.`RecPayAmount` + (ifnull(`recdtrn_trans`.`DrAmount`,0) + ifnull(`recdtrn_trans`.`CrAmount`,0)) Balance,billmaster.SlipVoucher, " &
            "(SELECT bill_add_less_trans.Amount FROM bill_add_less_trans WHERE bill_add_less_trans.Behavior = 'TDS' AND bill_add_less_trans.BillTransID = billmaster.TrnasID) AS TDSAmount," &
            "(SELECT sum(btrans.Pcs) AS FIELD_1 FROM btrans WHERE btrans.BillTransID = billmaster.TrnasID) AS TotalPcs," &
            "(SELECT sum(btrans.Qty) AS FIELD_1 FROM btrans WHERE btrans.BillTransID = billmaster.TrnasID) AS TotalQty " &
            "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.BrokerCode = accountmaster.TrnasID) LEFT JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID) LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID) " &
            "left join `recdtrn` " &
            " on `recdtrn`.`VoucherNo` = billmaster.`SlipVoucher` " &
            " left join `recdtrn_trans` on `recdtrn_trans`.`SlipID` = `recdtrn`.`TrnasID` " &
            " and (`recdtrn_trans`.`BillID` <> -1)and (`recdtrn_trans`.`TypeItem` <> 'SELECT BILL') " &
            "WHERE billmaster.AcTrnasID = " & mAccountID & " AND billmaster.CoID = " & CompanyID & " AND billmaster.BillDate <=" &
            " '" & Format(RecPayDate, "yyyy-MM-dd") & "' AND billmaster.Upd = '0' AND (billmaster.MenuType BETWEEN 200 AND 299) GROUP BY accountmaster.AcName,billmaster.TrnasID,billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.PayDays," &
            "billmaster.Remarks,billmaster.NetAmount ORDER BY billmaster.Bill;"
        Else
            ' Unlike the receipt branch, this one sums the slip's Dr and Cr amounts in a
            ' subquery.
            Query = " SELECT accountmaster.AcName AS BrokerName,billmaster.TrnasID,billmaster.VoucherNo,billmaster.Bill,billmaster.BillDate,billmaster.PayDays,billmaster.Remarks, " &
            "billmaster.NetAmount, billmaster.NetAmount  - `billmaster`.`RecPayAmount` + (SELECT ifnull(sum(`rt`.`DrAmount`),0) + ifnull(sum(`rt`.`CrAmount`),0) FROM `recdtrn` `r` INNER JOIN `recdtrn_trans` `rt` ON `rt`.`SlipID` = `r`.`TrnasID` AND (`rt`.`BillID` <> -1) AND (`rt`.`TypeItem` <> 'SELECT BILL') WHERE `r`.`VoucherNo` = billmaster.`SlipVoucher`)Balance,billmaster.SlipVoucher," &
            "(SELECT bill_add_less_trans.Amount FROM bill_add_less_trans WHERE bill_add_less_trans.Behavior = 'TDS' AND bill_add_less_trans.BillTransID = billmaster.TrnasID) AS TDSAmount," &
            "(SELECT sum(btrans.Pcs) AS FIELD_1 FROM btrans WHERE btrans.BillTransID = billmaster.TrnasID) AS TotalPcs," &
            "(SELECT sum(btrans.Qty) AS FIELD_1 FROM btrans WHERE btrans.BillTransID = billmaster.TrnasID) AS TotalQty FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.BrokerCode = accountmaster.TrnasID) LEFT JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID)" &
            " LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID) " &
            "left join `recdtrn` " &
            " on `recdtrn`.`VoucherNo` = billmaster.`SlipVoucher` " &
            " left join `recdtrn_trans` on `recdtrn_trans`.`SlipID` = `recdtrn`.`TrnasID` " &
            " and (`recdtrn_trans`.`BillID` <> -1)and (`recdtrn_trans`.`TypeItem` <> 'SELECT BILL') " &
            "WHERE billmaster.AcTrnasID = " & mAccountID & " AND billmaster.CoID = " & CompanyID & " AND billmaster.BillDate <=" &
            " '" & Format(RecPayDate, "yyyy-MM-dd") & "' AND billmaster.Upd = '0' AND (billmaster.MenuType BETWEEN 100 AND 199) GROUP BY accountmaster.AcName,billmaster.TrnasID,billmaster.VoucherNo," &
            "billmaster.Bill,billmaster.BillDate,billmaster.PayDays,billmaster.Remarks,billmaster.NetAmount ORDER BY billmaster.Bill;"
        End If

        ' The connection is required; Fill opens it if closed. Errors leave an empty DataSet.
        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                dataadapter.Fill(ds)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetBillsForReceiptOrPayment")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Agency form of GetBillsForReceiptOrPayment, filtered by both customer (AcTrnasID) and
    ''' supplier (mnuAcTransID) for MenuType 10000–10999. It also returns the terms column and
    ''' computes Balance the same way as the receipt branch above.
    ''' </summary>
    Public Function GetBillsForReceiptOrPayment_Agency(ByVal pCustomer As Integer, ByVal pSupplier As Integer,
                                              ByVal CompanyID As Integer, ByVal RecPayDate As Date, ByVal mysqlconn As MySqlConnection) As DataSet
        Dim ds As New DataSet
        ' btrans is INNER joined here, so a bill without any btrans rows is left out of the list.
        Dim Query As String = "SELECT accountmaster.AcName AS BrokerName,billmaster.TrnasID,billmaster.VoucherNo,billmaster.Bill, " &
         " billmaster.BillDate,billmaster.terms,billmaster.PayDays,billmaster.Remarks,billmaster.NetAmount, billmaster.NetAmount - billmaster.RecPayAmount + (ifnull(`recdtrn_trans`.`DrAmount`,0) + ifnull(`recdtrn_trans`.`CrAmount`,0)) Balance,billmaster.SlipVoucher, " &
        "(SELECT bill_add_less_trans.Amount FROM bill_add_less_trans WHERE (bill_add_less_trans.Behavior = 'TDS') AND (bill_add_less_trans.BillTransID = billmaster.TrnasID)) AS TDSAmount, " &
        "(SELECT sum(btrans.Pcs) AS FIELD_1 FROM btrans WHERE (btrans.BillTransID = billmaster.TrnasID)) AS TotalPcs, " &
        "(SELECT sum(btrans.Qty) AS FIELD_1 FROM btrans WHERE (btrans.BillTransID = billmaster.TrnasID)) AS TotalQty " &
        "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.BrokerCode = accountmaster.TrnasID) " &
        "INNER JOIN btrans ON (billmaster.TrnasID = btrans.BillTransID) " &
        "LEFT OUTER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID)  " &
        "left join `recdtrn` " &
        " on `recdtrn`.`VoucherNo` = billmaster.`SlipVoucher` " &
        " left join `recdtrn_trans` on `recdtrn_trans`.`SlipID` = `recdtrn`.`TrnasID` " &
        " and (`recdtrn_trans`.`BillID` <> -(1))and (`recdtrn_trans`.`TypeItem` <> 'SELECT BILL')" &
        "WHERE (billmaster.AcTrnasID =" & pCustomer & ") AND (billmaster.mnuAcTransID =" & pSupplier & ") AND (billmaster.CoID = " & CompanyID & ") AND " &
        " (billmaster.MenuType BETWEEN 10000 AND 10999) AND (billmaster.BillDate <= '" & Format(RecPayDate, "yyyy/MM/dd") & "') AND " &
        " (billmaster.Upd = '0') GROUP BY accountmaster.AcName,billmaster.TrnasID,billmaster.VoucherNo, billmaster.Bill, billmaster.BillDate, billmaster.PayDays, billmaster.Remarks, billmaster.NetAmount ORDER BY billmaster.Bill;"

        Try
            Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                dataadapter.Fill(ds)
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetBillsForReceiptOrPayment_Agency")
        Finally

        End Try
        Return ds
    End Function


    ''' <summary>
    ''' Returns the TDS add/less lines of one bill, with description, rate, base amount, amount and
    ''' the linked account IDs, along with the bill number and date. It takes no connection
    ''' parameter and always opens and disposes its own from dbConnBuildr.ConnectionString.
    ''' </summary>
    Public Function GetTDSFromABill(ByVal BillTransID As Integer) As DataSet
        Dim ds As New DataSet
        Dim Query As String = "SELECT bill_add_less_trans.Description,billmaster.Bill,billmaster.BillDate,bill_add_less_trans.Remark,bill_add_less_trans.RateAmount,bill_add_less_trans.OnAmount,bill_add_less_trans.Amount,bill_add_less_trans.ALTransID,bill_add_less_trans.ACTransID FROM billmaster INNER JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID) WHERE billmaster.TrnasID =" & BillTransID & " AND bill_add_less_trans.Behavior = 'tds';"
        Try
            Using mysqlconn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using dataadapter As New MySqlDataAdapter(Query, mysqlconn)
                    dataadapter.Fill(ds)
                End Using
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetTDSFromABill")
        Finally

        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns the total NetAmount of the company's billmaster rows with MenuType 701–799 whose
    ''' Dhara equals the given bill number. It returns 0 when none match or when the query fails.
    ''' </summary>
    Public Function GetRGAmount(ByVal pcoid As Integer, ByVal pbillno As String, ByVal mysqlconn As MySqlConnection) As Double
        Dim result As Double = 0
        Dim dataread As MySqlDataReader = Nothing
        ' The aggregate without GROUP BY always yields exactly one row, so the loop below reads a
        ' single value.
        Dim Query As String = "SELECT ifnull(sum(billmaster.NetAmount),0) as Amount FROM billmaster WHERE billmaster.MenuType BETWEEN 701 AND 799 AND " &
                     " billmaster.CoID =" & pcoid & " AND billmaster.Dhara = @BillNo;"
        Try
            ' ExecuteReader needs an open connection, so the caller must pass one that is already
            ' open.
            Using mysqlcommand As New MySqlCommand(Query, mysqlconn)
                mysqlcommand.Parameters.AddWithValue("@BillNo", If(pbillno, ""))
                dataread = mysqlcommand.ExecuteReader()
                While dataread.Read()
                    result = CDbl(dataread.Item(0))
                End While
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetRGAmount : Construction 1")
        Finally
            ' The reader is closed here because the Using block only disposes the command.
            If Not IsNothing(dataread) Then dataread.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Gets the last number against the menu type provided
    ''' </summary>
    Public Function GetLastBill(ByVal pVoucherFor As VoucherFor, ByVal PreviousVoucher As Integer, ByVal MemnuType As String,
                                ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        ' Reads the Bill text and numeric billno of the given voucher (or the card number of a
        ' cutting voucher) and rebuilds a number string. It takes all non-digit characters of the
        ' Bill text, upper-cased, and places them before the number when the text starts with a
        ' non-digit and after it otherwise. When no row matches, or the VoucherFor value is not
        ' handled, it returns "0".
        Dim StartsWithChar As Boolean = False
        Dim VoucherNo As Long = 0
        Dim InitChar As String = ""
        Dim ChkalpNumericVNO As String = ""
        Dim dataread As MySqlDataReader = Nothing
        Dim Query As String = ""
        Try
            Select Case pVoucherFor
                Case VoucherFor.Bill
                    ' MemnuType is placed as is inside IN (...), so it must already be a
                    ' comma-separated list of menu type numbers. If several rows match, the last
                    ' row read wins.
                    Query = "SELECT Bill,billno FROM billmaster WHERE VoucherNo=" & PreviousVoucher & " AND MenuType in (" & MemnuType & ") " &
                            "AND CoID=" & CompanyID & ";"
                    If Not IsNothing(mysqlConn) Then
                        Using mysqlcommand As New MySqlCommand(Query, mysqlConn)
                            dataread = mysqlcommand.ExecuteReader()
                            If dataread.HasRows Then
                                While dataread.Read()
                                    ' Column 0 is Bill, so a row whose Bill is NULL is skipped
                                    ' entirely.
                                    If Not dataread.IsDBNull(0) Then
                                        ' Val reads the leading numeric part of billno and gives 0
                                        ' for text that does not start with a number. The
                                        ' own-connection branch below instead uses GetInt32, which
                                        ' needs an integer-typed column value.
                                        VoucherNo = CLng(Val(dataread.Item("billno")))
                                        InitChar = dataread.GetString("Bill")
                                    End If
                                End While
                            End If
                        End Using
                    Else
                        Using localConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                            localConn.Open()
                            Using mysqlcommand As New MySqlCommand(Query, localConn)
                                dataread = mysqlcommand.ExecuteReader()
                                If dataread.HasRows Then
                                    While dataread.Read()
                                        If Not dataread.IsDBNull(0) Then
                                            VoucherNo = dataread.GetInt32("billno")
                                            InitChar = dataread.GetString("Bill")
                                        End If
                                    End While
                                End If
                            End Using
                        End Using
                    End If
                Case VoucherFor.CuttingReport
                    ' Cutting cards carry no text part, so InitChar is cleared and only the card
                    ' number is returned.
                    Query = "SELECT CARDNO FROM cutting WHERE VHNO=" & PreviousVoucher & " AND MenuType in (" & MemnuType & ") " &
                            "AND CoID=" & CompanyID & ";"
                    If Not IsNothing(mysqlConn) Then
                        Using mysqlcommand As New MySqlCommand(Query, mysqlConn)
                            dataread = mysqlcommand.ExecuteReader()
                            If dataread.HasRows Then
                                While dataread.Read()
                                    If Not dataread.IsDBNull(0) Then
                                        VoucherNo = dataread.GetInt32("CARDNO")
                                        InitChar = ""
                                    End If
                                End While
                            End If
                        End Using
                    Else
                        Using localConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                            localConn.Open()
                            Using mysqlcommand As New MySqlCommand(Query, localConn)
                                dataread = mysqlcommand.ExecuteReader()
                                If dataread.HasRows Then
                                    While dataread.Read()
                                        If Not dataread.IsDBNull(0) Then
                                            VoucherNo = dataread.GetInt32("CARDNO")
                                            InitChar = ""
                                        End If
                                    End While
                                End If
                            End Using
                        End Using
                    End If
            End Select
            ' Example: Bill "a12" with billno 12 gives StartsWithChar True and ChkalpNumericVNO
            ' "A", returning "A12". Bill "12/b" gives "/B" appended, returning "12/B".
            If InitChar.Length > 0 Then
                Dim l As Integer = InitChar.Length
                For i As Integer = 1 To l
                    ' Digits are dropped because the number part comes from billno, not from the
                    ' Bill text.
                    If Not IsNumeric(Mid(InitChar, i, 1)) Then
                        If i = 1 Then
                            StartsWithChar = True
                        End If
                        ChkalpNumericVNO = ChkalpNumericVNO + Mid(InitChar, i, 1).ToUpper
                    End If
                Next
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetLastBill")
        Finally
            If Not IsNothing(dataread) Then dataread.Close()
        End Try
        'Return the voucher serial number
        If StartsWithChar Then
            ' VoucherNo keeps its default 0 when no row was read, so the numeric part is never
            ' empty.
            Return (ChkalpNumericVNO & VoucherNo.ToString)
        Else
            Return (VoucherNo.ToString & ChkalpNumericVNO)
        End If
    End Function
    ''' <summary>
    ''' Gets Slip Number
    ''' </summary>
    ''' <param name="MaxVoucherNo">This is the maximum count of voucher in the company. In old projects maximum voucher and maximum slip
    ''' becomes the same which is not possible now</param>
    Public Function GetLastSlip(ByVal MnuType As Integer, ByVal CompanyID As Integer, ByVal MaxVoucherNo As Integer,
                                Optional mysqlConn As MySqlConnection = Nothing) As String
        ' Finds the slip number to use in three stages. First it looks for a slip of this menu
        ' type and company dated today, by the local clock. Failing that, it reads BillNo from
        ' getvourcherno for voucher MaxVoucherNo. Failing that, it reads SlipNo from recdtrn for
        ' that voucher. _Do_Not_Generate_New_Slip is set True only when today's slip is found, and
        ' False when a later stage supplies the number. It is left untouched when all stages find
        ' nothing and "" is returned.
        Dim SlipNo As String = ""
        Dim dataread As MySqlDataReader = Nothing
        Dim Query As String
        ' Today's date is written as yyyy-MM-dd so that it matches TransDate exactly; slips from
        ' earlier days are never reused by this stage.
        Query = "Select recdtrn.SlipNo FROM recdtrn WHERE recdtrn.mnuType =" & MnuType & " AND recdtrn.CompanyID = " & CompanyID & " " &
                "AND recdtrn.TransDate ='" & Format(Now.Date, "yyyy-MM-dd") & "';"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlCmd As New MySqlCommand(Query, mysqlConn)
                    dataread = mysqlCmd.ExecuteReader()
                    If dataread.HasRows Then
                        While dataread.Read
                            If Not dataread.IsDBNull(0) Then
                                ' If several slips exist for today, the last one read is kept.
                                SlipNo = CStr(dataread("SlipNo"))
                                _Do_Not_Generate_New_Slip = True
                            End If
                        End While
                    End If
                End Using
            Else
                Using localConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()
                    Using mysqlCmd As New MySqlCommand(Query, localConn)
                        dataread = mysqlCmd.ExecuteReader()
                        If dataread.HasRows Then
                            While dataread.Read
                                If Not dataread.IsDBNull(0) Then
                                    SlipNo = CStr(dataread("SlipNo"))
                                    _Do_Not_Generate_New_Slip = True
                                End If
                            End While
                        End If
                    End Using
                End Using
            End If
            dataread.Close()
            ' The second stage runs only when no slip was found for today.
            If SlipNo = "" Then
                Dim ds As New DataSet
                Dim dtr As DataRow
                ' Here the voucher number is matched against VouchrNo in getvourcherno, and the
                ' last matching row supplies BillNo.
                ds = ExecuteQuery("SELECT BillNo FROM getvourcherno WHERE MenuType=" & MnuType & " AND CoID=" & CompanyID & " AND VouchrNo=" & MaxVoucherNo, mysqlConn)
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each dtr In ds.Tables(0).Rows
                        SlipNo = CStr(dtr.Item("BillNo"))
                        _Do_Not_Generate_New_Slip = False
                    Next
                End If
                ds.Dispose()
                dtr = Nothing
            End If
            ' The third stage runs only when neither earlier stage gave a number. It falls back to
            ' the slip stored on the recdtrn row of voucher MaxVoucherNo.
            If SlipNo = "" Then
                Dim ds As New DataSet
                Dim dtr As DataRow
                ds = ExecuteQuery("SELECT SlipNo FROM recdtrn WHERE mnuType=" & MnuType & " AND CompanyID=" & CompanyID & " AND VoucherNo=" & MaxVoucherNo, mysqlConn)
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each dtr In ds.Tables(0).Rows
                        SlipNo = CStr(dtr.Item("SlipNo"))
                        _Do_Not_Generate_New_Slip = False
                    Next
                End If
                ds.Dispose()
                dtr = Nothing
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "GetLastSlip")
        Finally
            If Not IsNothing(dataread) Then dataread.Close()
        End Try
        ' An empty string means no stage found a number, either because of missing data or because
        ' an exception was passed to Me.Exceptions.
        Return SlipNo
    End Function


End Class
