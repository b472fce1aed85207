' Reads and writes takatrans rows that track taka pieces and metres across purchase, outward and
' inward bills, and reads RG amounts for bills from billmaster and billrg tables.
' UpdateDirectPurchasedTaka binds one grid row's values onto a command supplied by the caller and
' runs it, using FindColumn so that any column the grid lacks is sent as zero. GetTakaDefferences
' and GetBalanceAndOutwardEntries each run two queries in turn on one connection and join the
' results into a semicolon-delimited string that callers must split by position. The lookup
' methods return a DataTable or DataSet; several take an optional connection and otherwise open
' and dispose their own from dbConnBuildr. Each method hands exceptions to Exceptions with its own
' name and then returns whatever it has built so far.
Option Explicit On

Imports MySql.Data.MySqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' The command text and connection come from the caller; this method only adds parameters and
    ''' executes. The Parameters collection is not cleared here, so each call expects a command that
    ''' has no parameters already bound under these names.
    ''' </summary>
    Private Sub UpdateDirectPurchasedTaka(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal takatransid As Integer, ByVal oflxItemRow As Integer,
                                          ByVal billtransid As Integer, ByVal BTRANStransid As Integer, ByVal pdPurchaseDate As Date,
                                          ByVal pWeaverid As Integer, pWeaverCode As String, ByVal mysqlcomand As MySql.Data.MySqlClient.MySqlCommand)
        Try
            With mysqlcomand
                .Parameters.AddWithValue("pTrnasID", takatransid)
                .Parameters.AddWithValue("ppur_billid", billtransid)
                .Parameters.AddWithValue("ppur_utn", BTRANStransid)
                ' Val reads the leading number from the cell, so "12.50" gives 12.5, "12abc" gives
                ' 12, and an empty or non-numeric cell gives 0.
                .Parameters.AddWithValue("ppur_rate", Val(flx(oflxItemRow, "rate")))
                ' The purchase date is bound as a "yyyy/MM/dd" string, not as a Date value.
                .Parameters.AddWithValue("ppur_date", Format(pdPurchaseDate, "yyyy/MM/dd"))
                .Parameters.AddWithValue("ppur_direct", "1")
                ' The grid row index itself is stored, so the stored number depends on the grid's
                ' layout, including any fixed rows above the data.
                .Parameters.AddWithValue("ptrn_rowno", oflxItemRow)
                .Parameters.AddWithValue("pitemcode", Val(flx(oflxItemRow, "ItemCode")))
                ' Each optional column below falls back to 0 when the grid has no column of that
                ' name. Pcs, Qty, MTRSDIFF, WEIGHT, CHKKG, KGDIFF and the shortage cells are bound
                ' as raw cell objects rather than through Val.
                If FindColumn(flx, "pcs") >= 0 Then
                    .Parameters.AddWithValue("pPcs", flx(oflxItemRow, "pcs"))
                Else
                    .Parameters.AddWithValue("pPcs", 0)
                End If

                If FindColumn(flx, "Qty") >= 0 Then
                    .Parameters.AddWithValue("pMtrs", flx(oflxItemRow, "Qty"))
                Else
                    .Parameters.AddWithValue("pMtrs", 0)
                End If

                ' Checked metres come from CHKMTRS if that column exists, otherwise from Qty,
                ' otherwise 0; a grid without CHKMTRS whose Qty cell holds 40 therefore binds 40.
                If FindColumn(flx, "CHKMTRS") >= 0 Then
                    .Parameters.AddWithValue("pchkmtrs", Val(flx(oflxItemRow, "CHKMTRS")))
                ElseIf FindColumn(flx, "Qty") >= 0 Then
                    .Parameters.AddWithValue("pchkmtrs", Val(flx(oflxItemRow, "Qty")))
                Else
                    .Parameters.AddWithValue("pchkmtrs", 0)
                End If

                If FindColumn(flx, "MTRSDIFF") >= 0 Then
                    .Parameters.AddWithValue("pmtrsdiff", flx(oflxItemRow, "MTRSDIFF"))
                Else
                    .Parameters.AddWithValue("pmtrsdiff", 0)
                End If

                If FindColumn(flx, "WEIGHT") >= 0 Then
                    .Parameters.AddWithValue("pweight", flx(oflxItemRow, "WEIGHT"))
                Else
                    .Parameters.AddWithValue("pweight", 0)
                End If

                If FindColumn(flx, "CHKKG") >= 0 Then
                    .Parameters.AddWithValue("pchkkg", flx(oflxItemRow, "CHKKG"))
                Else
                    .Parameters.AddWithValue("pchkkg", 0)
                End If

                If FindColumn(flx, "KGDIFF") >= 0 Then
                    .Parameters.AddWithValue("pkgdiff", flx(oflxItemRow, "KGDIFF"))
                Else
                    .Parameters.AddWithValue("pkgdiff", 0)
                End If

                If FindColumn(flx, "short") >= 0 Then
                    .Parameters.AddWithValue("ppur_shortage", flx(oflxItemRow, "short"))
                Else
                    .Parameters.AddWithValue("ppur_shortage", 0)
                End If

                If FindColumn(flx, "shrt_per") >= 0 Then
                    .Parameters.AddWithValue("ppur_shortage_perc", flx(oflxItemRow, "shrt_per"))
                Else
                    .Parameters.AddWithValue("ppur_shortage_perc", 0)
                End If

                .Parameters.AddWithValue("pweaverid", pWeaverid)
                .Parameters.AddWithValue("pweavercode", pWeaverCode)
                ' The balance fields are set to the same pieces and quantity as the purchase, here
                ' with Qty passed through Val, so a row with pcs 5 and Qty "200" starts with a
                ' balance of 5 pieces and 200 metres.
                .Parameters.AddWithValue("ppur_balpcs", If(FindColumn(flx, "pcs") >= 0, flx(oflxItemRow, "pcs"), 0))
                .Parameters.AddWithValue("ppur_balmtrs", If(FindColumn(flx, "Qty") >= 0, Val(flx(oflxItemRow, "Qty")), 0))

                ' The affected-row count is not checked.
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            ' The exception is handed to Exceptions rather than rethrown here.
            Exceptions(ex.Message, "UpdateDirectPurchasedTaka")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Matches the column Name, not its caption, ignoring case, so "qty" finds a column named
    ''' "Qty". Returns the index of the first match, or -1 when no column matches.
    ''' </summary>
    Private Function FindColumn(ByVal flxgrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal sColName As String) As Integer
        Dim iFindCol As Integer = -1
        Try
            With flxgrd
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Name.ToUpper = sColName.ToUpper Then
                        iFindCol = I
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
        Return iFindCol
    End Function

    ''' <summary>
    ''' Returns "oPcs;oMtrs;pPcs;pMtrs;pbalPcs;pbalMtrs". For example, outward sums of 10 and 400.5
    ''' with a purchase row of 12, 480, 2 and 79.5 give "10;400.5;12;480;2;79.5", with no trailing
    ''' semicolon.
    ''' </summary>
    Public Function GetTakaDefferences(ByVal takatransid As Integer, ByVal companyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As String
        Dim sbalPcs As String = ""
        Dim Data As MySqlDataReader = Nothing
        ' Sums the outward pieces and metres over every row whose pur_taka_trans_id points at this
        ' taka and whose out_billid is non-zero. An aggregate with no GROUP BY yields a single
        ' row, with NULL sums when nothing matches, and the IsDBNull checks turn those into
        ' "0;0;".
        Dim sqlQrynew As String = "SELECT sum(takatrans.out_pcs) AS oPcs,sum(takatrans.out_mtrs) AS oMtrs FROM takatrans" &
            " WHERE (takatrans.pur_taka_trans_id =" & takatransid & ") AND (takatrans.companyid =" & companyid & ") AND " &
            " (takatrans.out_billid <> 0);"
        ' Reads the purchased taka row itself, by its own TrnasID.
        Dim sqlQrypur As String = "SELECT takatrans.Pcs AS pPcs,takatrans.mtrs AS pMtrs," &
            "takatrans.pur_balpcs AS pbalPcs,takatrans.pur_balmtrs AS pbalMtrs" &
            " FROM takatrans WHERE (takatrans.TrnasID =" & takatransid & ") AND (takatrans.companyid =" & companyid & ");"
        Try
            ' A supplied connection must already be open, because ExecuteReader does not open it,
            ' and it is left open for the caller. Both branches build the string the same way.
            If Not IsNothing(mysqlConn) Then
                Using mysqlCmdObj1 As New MySqlCommand(sqlQrynew, mysqlConn)
                    Data = mysqlCmdObj1.ExecuteReader()
                    If Data.HasRows = True Then
                        Do While Data.Read
                            If Data.IsDBNull(0) Then
                                sbalPcs = "0" & ";"
                            Else
                                sbalPcs = Data("oPcs").ToString & ";"
                            End If

                            If Data.IsDBNull(1) Then
                                sbalPcs &= "0" & ";"
                            Else
                                sbalPcs &= Data("oMtrs").ToString & ";"
                            End If
                        Loop
                    Else
                        sbalPcs = "0" & ";" & "0" & ";"
                    End If
                End Using
                ' The first reader is closed before the second query runs, because a
                ' MySqlConnection allows only one open reader at a time.
                Data.Close()
                Using mysqlCmdObj As New MySqlCommand(sqlQrypur, mysqlConn)
                    Data = mysqlCmdObj.ExecuteReader()
                    ' If the taka row is not found, the result stops at "oPcs;oMtrs;", leaving two
                    ' fields and a trailing semicolon.
                    If Data.HasRows = True Then
                        Do While Data.Read
                            sbalPcs &= Data("pPcs").ToString & ";"
                            sbalPcs &= Data("pMtrs").ToString & ";"
                            sbalPcs &= Data("pbalPcs").ToString & ";"
                            ' A NULL column gives DBNull, whose ToString is an empty string, so a
                            ' missing balance produces an empty field, as in
                            ' "10;400.5;12;480;;79.5".
                            sbalPcs &= Data("pbalMtrs").ToString
                        Loop
                    End If
                End Using
            Else
                ' The local connection is opened from dbConnBuildr.ConnectionString and disposed
                ' when its Using block ends.
                Using localConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()

                    Using mysqlCmdObj1 As New MySqlCommand(sqlQrynew, localConn)
                        Data = mysqlCmdObj1.ExecuteReader()
                        If Data.HasRows = True Then
                            Do While Data.Read
                                If Data.IsDBNull(0) Then
                                    sbalPcs = "0" & ";"
                                Else
                                    sbalPcs = Data("oPcs").ToString & ";"
                                End If

                                If Data.IsDBNull(1) Then
                                    sbalPcs &= "0" & ";"
                                Else
                                    sbalPcs &= Data("oMtrs").ToString & ";"
                                End If
                            Loop
                        Else
                            sbalPcs = "0" & ";" & "0" & ";"
                        End If
                    End Using
                    Data.Close()
                    Using mysqlCmdObj As New MySqlCommand(sqlQrypur, localConn)
                        Data = mysqlCmdObj.ExecuteReader()
                        If Data.HasRows = True Then
                            Do While Data.Read
                                sbalPcs &= Data("pPcs").ToString & ";"
                                sbalPcs &= Data("pMtrs").ToString & ";"
                                sbalPcs &= Data("pbalPcs").ToString & ";"
                                sbalPcs &= Data("pbalMtrs").ToString
                            Loop
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaDefferences")
        Finally
            ' Closes the reader from the last query, including when an exception left it open.
            If Not IsNothing(Data) Then Data.Close()
        End Try
        Return sbalPcs
    End Function

    ''' <summary>
    ''' Returns "pur_balpcs;pur_balmtrs;out_pcs;out_mtrs", the balance of the purchased taka
    ''' followed by what was outwarded against it on one outward bill. The connection is required
    ''' and must already be open.
    ''' </summary>
    Public Function GetBalanceAndOutwardEntries(ByVal takatransid As Integer, ByVal companyid As Integer,
                                              ByVal outbillid As Integer, ByVal mysqlconn As MySqlConnection) As String

        Dim balPcs As String = "",
        Data As MySqlDataReader = Nothing
        Dim sqlfstr As String = ""

        sqlfstr = "SELECT takatrans.pur_balpcs,takatrans.pur_balmtrs" &
            " FROM takatrans WHERE (takatrans.TrnasID =" & takatransid & ") AND (takatrans.companyid = " & companyid & ");"

        ' The outward rows are not summed: each matching row appends its own out_pcs and out_mtrs.
        Dim sqlfstrOut As String = "SELECT takatrans.out_pcs,takatrans.out_mtrs FROM takatrans WHERE (takatrans.pur_taka_trans_id =" & takatransid & ") AND (takatrans.out_billid =" & outbillid & ");"
        Try
            Using mysqlCmdObj As New MySqlCommand(sqlfstr, mysqlconn)
                Data = mysqlCmdObj.ExecuteReader()
                If Data.HasRows = True Then
                    Do While Data.Read
                        balPcs &= Data("pur_balpcs").ToString & ";"
                        balPcs &= Data("pur_balmtrs").ToString & ";"
                    Loop
                Else
                    ' A missing half is filled with zeros, so a taka with a balance of 3 and 120
                    ' but no row on this outward bill gives "3;120;0;0".
                    balPcs = "0" & ";" & "0" & ";"
                End If
            End Using

            ' The first reader is closed before the second ExecuteReader on the same connection.
            Data.Close()
            Using mysqlCmdObj As New MySqlCommand(sqlfstrOut, mysqlconn)
                Data = mysqlCmdObj.ExecuteReader()
                If Data.HasRows = True Then
                    Do While Data.Read
                        balPcs &= Data("out_pcs").ToString & ";"
                        balPcs &= Data("out_mtrs").ToString
                    Loop
                Else
                    balPcs &= "0" & ";" & "0"
                End If
            End Using


        Catch ex As Exception
            Exceptions(ex.Message, "GetBalanceAndOutwardEntries")
        Finally
            If Not IsNothing(Data) Then Data.Close()
        End Try

        Return balPcs
    End Function
    ''' <summary>
    ''' IFNULL turns missing RG values into 0. A bill id with no billmaster row gives a table with
    ''' no rows.
    ''' </summary>
    Public Function GetRGDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim pBilltable As New DataTable

        Dim sqlstr As String = "SELECT IFNULL(RG_AMT,0) AS RG_AMT,IFNULL(RG_PAID,0) AS RG_PAID" &
            " FROM billmaster WHERE (TrnasID=" & pbillid & ");"

        Try
            Using mysqlAdptr As New MySqlDataAdapter(sqlstr, mysqlconn)
                mysqlAdptr.Fill(pBilltable)
            End Using
        Catch ex As Exception
            ' The "Construction" labels tell the two overloads apart in what is passed to
            ' Exceptions.
            Exceptions(ex.Message, "GetRGDetails : Construction 1")
        End Try

        Return pBilltable

    End Function
    ''' <summary>
    ''' Returns the billrgmast rows for one BTRID and type, each joined to its billrg rows on
    ''' TRNASID.
    ''' </summary>
    Public Function GetRGDetails(ByVal prgmsterid As Integer, ByVal pType As String, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim pBilltable As New DataTable

        ' pType is uppercased before it is bound to @pTrType, so "rg" is compared as "RG". A
        ' Nothing pType fails here, before the Try, so that exception reaches the caller.
        Dim sTrType As String = pType.ToUpper
        Dim sqlstr As String = "SELECT * FROM billrgmast INNER JOIN billrg ON (billrgmast.TRNASID = billrg.TRNASID) WHERE (billrgmast.BTRID =" & prgmsterid & " AND billrgmast.TR_TYPE=@pTrType);"

        Try
            Using mysqlAdptr As New MySqlDataAdapter(sqlstr, mysqlconn)
                mysqlAdptr.SelectCommand.Parameters.AddWithValue("@pTrType", sTrType)
                mysqlAdptr.Fill(pBilltable)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRGDetails : Construction 2")
        End Try

        Return pBilltable

    End Function
    ''' <summary>
    ''' Lists the billsub voucher links for one bill, ordered by vhrbillid. Fill opens a closed
    ''' connection itself and closes it again, so a supplied connection need not be open.
    ''' </summary>
    Public Function GetOutwardedVouchers(ByVal outbillid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim PurTable As New DataTable

        Dim sqlstr As String = "SELECT billsub.billid,billsub.vhrbillid FROM billsub WHERE (billsub.billid =" & outbillid & ") ORDER BY vhrbillid;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlAdptr = New MySqlDataAdapter(sqlstr, mysqlConn)
                    mysqlAdptr.Fill(PurTable)
                End Using
            Else
                Using localConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()

                    Using mysqlAdptr = New MySqlDataAdapter(sqlstr, localConn)
                        mysqlAdptr.Fill(PurTable)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardedVouchers")
        Finally

        End Try
        Return PurTable
    End Function
    ''' <summary>
    ''' Returns every takatrans column for the takas outwarded on one bill within one company, using
    ''' the same optional-connection pattern as GetOutwardedVouchers.
    ''' </summary>
    Public Function GetOutwardedTaka(ByVal outbillid As Integer, ByVal comnpanyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim PurTable As New DataTable

        Dim sqlstr As String = "SELECT * FROM takatrans WHERE (takatrans.out_billid =" & outbillid & ") AND (takatrans.companyid =" & comnpanyid & ");"
        Try
            If Not IsNothing(mysqlConn) Then
                Using mysqlAdptr = New MySqlDataAdapter(sqlstr, mysqlConn)
                    mysqlAdptr.Fill(PurTable)
                End Using
            Else
                Using localConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                    localConn.Open()

                    Using mysqlAdptr = New MySqlDataAdapter(sqlstr, localConn)
                        mysqlAdptr.Fill(PurTable)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardedTaka")
        Finally

        End Try
        Return PurTable
    End Function
    ''' <summary>
    ''' Fills two unrelated tables, "Vouchers" and "Takas", in one DataSet; no DataRelation links
    ''' them, so callers match rows themselves. Always opens its own connection.
    ''' </summary>
    Public Function GetOutwardTakaforInward_New(ByVal pAcID As Integer, ByVal pCompanyID As Integer, ByVal millid As Integer) As DataSet
        Dim PurSet As New DataSet

        ' AcTrID and billTrID give each joined table's TrnasID its own name alongside the starred
        ' columns. The LEFT join keeps bills that have no account row, while the INNER join to
        ' menumaster drops bills whose MenuType has no menu row. Only bills of menu types 2000 to
        ' 2999 that are not takacleared are returned.
        Dim sqlstr As String = "SELECT accountmaster.TrnasID as AcTrID, accountmaster.*,billmaster.TrnasID as billTrID,billmaster.*,menumaster.MenuDesc" &
            " FROM billmaster " &
            " LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" &
            " INNER JOIN `menumaster` ON (billmaster.MenuType = `menumaster`.MenuType)" &
            " WHERE (billmaster.mnuAcTransID = " & pAcID & ") AND (billmaster.AcTrnasID = " & millid & ") AND (billmaster.CoID = " & pCompanyID & ")" &
            " AND  (billmaster.MenuType BETWEEN 2000 AND 2999) AND (billmaster.takacleared = '0') ORDER BY billmaster.TrnasID, billmaster.BillDate;"

        ' Takas are rows already outwarded to this mill (out_billid non-zero) and not yet inwarded
        ' (in_billid 0). This query does not filter by pAcID.
        Dim sqlstrTaka As String = "SELECT itemmaster.ItemName,itemmaster.TrnasID AS itcode,takatrans.* FROM takatrans" &
            " LEFT OUTER JOIN itemmaster ON (takatrans.itemcode = itemmaster.TrnasID)" &
            " LEFT OUTER JOIN billmaster ON (takatrans.pur_billid = billmaster.TrnasID)" &
            " WHERE (takatrans.in_billid = 0) AND (takatrans.out_billid <> 0) AND (takatrans.companyid =" & pCompanyID & ") AND (takatrans.out_millid = " & millid & ") ORDER BY takatrans.TrnasID;"

        Try
            ' One connection serves both fills and is disposed after the second.
            Using mysqlConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()
                Using mysqlAdptr = New MySqlDataAdapter(sqlstr, mysqlConn)
                    mysqlAdptr.Fill(PurSet, "Vouchers")
                End Using
                Using mysqlAdptr = New MySqlDataAdapter(sqlstrTaka, mysqlConn)
                    mysqlAdptr.Fill(PurSet, "Takas")
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardTakaforInward_New")
        Finally

        End Try
        Return PurSet
    End Function
End Class
