' Reads the bills and takas behind the outward taka clearance screen and tidies the taka rows once
' a grid is saved. The Get functions run raw SQL through MySqlDataAdapter into named DataTables:
' "Vouchers"/"Takas" for a new or edited outward bill, "ExVouchers"/"ExTakas" for a saved one, and
' single tables for billsub, clearance and selected-taka lookups. Most readers take an optional
' MySqlConnection and open their own only when none is passed. The Check subs compare IDs that
' were saved earlier with what remains in the grid or table. They delete each taka that is no
' longer present, or reset it through a stored procedure. Every method catches its errors and
' reports them to Exceptions instead of throwing.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports C1.Win.C1FlexGrid

Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region " [ BillMaster Related ] "

    ''' <summary>
    ''' Used for a new outward bill. It loads the account's purchase vouchers that are not yet
    ''' taka-cleared, plus the takas that are still free on those vouchers. The caller's connection
    ''' may be open or closed, because DataAdapter.Fill opens a closed connection and closes it
    ''' again afterwards.
    ''' </summary>
    Public Function GetPurchaseTakaforOurward_New(pAcID As Integer, pCompanyID As Integer, mysqlconn As MySqlConnection) As DataSet

        Dim mds As New DataSet

        ' TrnasID is aliased to AcTrID and billTrID because the * of both tables would otherwise
        ' give two columns with the same name. MenuType 1000 to 1999 limits the result to one
        ' range of bill types. takacleared = '0' leaves out bills whose takas have all been
        ' cleared.
        Dim strQuery As String = "SELECT accountmaster.TrnasID as AcTrID, accountmaster.*,billmaster.TrnasID as billTrID,billmaster.*,menumaster.MenuDesc " _
                            & "FROM billmaster " _
                            & " LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " _
                            & "INNER JOIN `menumaster` ON (billmaster.MenuType = `menumaster`.MenuType) " _
                            & "WHERE (billmaster.mnuAcTransID = " & pAcID & ") AND (billmaster.CoID = " & pCompanyID & ") AND " _
                            & " (billmaster.MenuType BETWEEN 1000 AND 1999) AND (billmaster.takacleared = '0') " _
                            & "ORDER BY billmaster.TrnasID, billmaster.BillDate;"

        ' in_billid = 0 and out_billid = 0 keep only takas that no inward or outward bill has
        ' claimed. The inner join on billmaster ties each taka to a purchase bill of this account.
        Dim sqlStrTakas As String = "SELECT itemmaster.ItemName,itemmaster.TrnasID as itcode, takatrans.* " _
        & "FROM takatrans " _
        & "LEFT OUTER JOIN itemmaster ON (takatrans.itemcode = itemmaster.TrnasID) " _
        & "INNER JOIN billmaster ON (takatrans.pur_billid = billmaster.TrnasID) " _
        & "WHERE (takatrans.in_billid = 0) AND (takatrans.out_billid = 0) AND  (takatrans.companyid =" & pCompanyID & ") " _
        & "AND (billmaster.mnuAcTransID =" & pAcID & ") ORDER BY takatrans.TrnasID;"

        ' If the first Fill fails, the error is logged and the DataSet comes back without a
        ' "Vouchers" table. If only the second Fill fails, "Vouchers" is present and "Takas" is
        ' missing, so callers should check Tables.Contains.
        Try
            Using da1 As New MySqlDataAdapter(strQuery, mysqlconn)
                da1.Fill(mds, "Vouchers")
            End Using

            Using da2 As New MySqlDataAdapter(sqlStrTakas, mysqlconn)
                da2.Fill(mds, "Takas")
            End Using


        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchaseTakaforOurward_New")
        Finally

        End Try

        Return mds
    End Function

    ''' <summary>
    ''' Used when an outward bill is edited. It returns the purchase vouchers that billsub links to
    ''' that bill, and the takas already placed on it, using the same table names as the _New
    ''' variant.
    ''' </summary>
    Public Function GetPurchaseTakaforOurward_Edit(pCompanyID As Integer, Outwardbillid As Integer, mysqlconn As MySqlConnection) As DataSet

        Dim mds As New DataSet
        ' The inner join to billsub produces one voucher row for each matching billsub row. A
        ' voucher linked twice through vhrbillid therefore appears twice.
        Dim strQuery As String = "SELECT accountmaster.TrnasID AS AcTrID,accountmaster.*,billmaster.TrnasID AS billTrID, billmaster.*,menumaster.MenuDesc FROM " _
                            & "billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " _
                            & "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) " _
                            & "INNER JOIN billsub ON (billmaster.TrnasID = billsub.vhrbillid) " _
                            & "WHERE (billmaster.CoID = " & pCompanyID & ") AND (billmaster.MenuType BETWEEN 1000 AND 1999) AND (billsub.billid =" & Outwardbillid & ") " _
                            & "ORDER BY billmaster.TrnasID, billmaster.BillDate;"

        ' The self join on pur_taka_trans_id takes the parent purchase taka's balance and original
        ' pieces and metres. Because it is a left join, a taka with no parent row still appears,
        ' with those purc_ columns null.
        Dim sqlStrTakas As String = "SELECT itemmaster.ItemName,itemmaster.TrnasID as itcode,takatrans.*,takapurc.pur_balpcs as purc_balpcs, " _
        & "takapurc.pur_balmtrs as purc_balmtrs,takapurc.Pcs AS purc_pcs,takapurc.Mtrs AS purc_mtrs " _
        & "FROM takatrans " _
        & "LEFT OUTER JOIN itemmaster ON (takatrans.itemcode = itemmaster.TrnasID) " _
        & "LEFT OUTER JOIN billmaster ON (takatrans.pur_billid = billmaster.TrnasID) " _
        & "LEFT OUTER JOIN takatrans takapurc ON (takatrans.pur_taka_trans_id = takapurc.TrnasID) " _
        & "WHERE (takatrans.out_billid =" & Outwardbillid & ") AND (takatrans.companyid =" & pCompanyID & ") " _
        & "ORDER BY takatrans.TrnasID;"

        Try

            Using da1 As New MySqlDataAdapter(strQuery, mysqlconn)
                da1.Fill(mds, "Vouchers")
            End Using

            Using da2 As New MySqlDataAdapter(sqlStrTakas, mysqlconn)
                da2.Fill(mds, "Takas")
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchaseTakaforOurward_Edit")
        Finally

        End Try
        Return mds

    End Function

    ''' <summary>
    ''' Loads one saved bill of the given MenuType into "ExVouchers" and its takas into "ExTakas".
    ''' It always uses a connection it opens itself and disposes it on exit.
    ''' </summary>
    Public Function GetOutwardedVouchers(MenuType As Integer, pCompanyID As Integer, BillTransID As Integer) As DataSet

        Dim mdsOutwardedVouchers As New DataSet

        ' Upd = '1' returns the bill only when that flag is set. With any other value,
        ' "ExVouchers" is empty even if "ExTakas" has rows.
        Dim strQuery As String = "SELECT accountmaster.*,billmaster.TrnasID AS billTrID,billmaster.*,menumaster.MenuDesc FROM " _
                            & "billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " _
                            & "INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType)" _
                            & "WHERE (billmaster.MenuType =" & MenuType & ") AND (billmaster.CoID =" & pCompanyID & ") AND (billmaster.TrnasID = " & BillTransID & ") AND " _
                            & "(billmaster.Upd = '1') ORDER BY billmaster.TrnasID,billmaster.BillDate;"

        ' The takapurchaase self join matches takas.purtrid against BillTransID, which can match
        ' many purchase rows. GROUP BY takas.TrnasID collapses these to one row per taka. btrans
        ' is joined on the same TrnasID as takas to pick up its Rate.
        Dim sqlStrTakas As String = "SELECT takas.TrnasID AS takatrID,takas.rate AS takarate,takas.*, billmaster.TrnasID AS billTrID,billmaster.*,itemmaster.ItemName, " _
        & "itemmaster.TrnasID AS ItCode,btrans.TrnasID AS btranID, btrans.Rate,takapurchaase.btran_unique_id as pu_btran_unique_id " _
        & "FROM billmaster INNER JOIN takas ON (billmaster.TrnasID = takas.BillTransID) " _
        & "LEFT OUTER JOIN itemmaster ON (takas.ItmCode = itemmaster.TrnasID) " _
        & "LEFT OUTER JOIN btrans ON (takas.TrnasID = btrans.TrnasID) " _
        & "LEFT OUTER JOIN takas takapurchaase ON (takas.purtrid = takapurchaase.BillTransID) " _
        & "WHERE (billmaster.CoID = " & pCompanyID & ") AND (billmaster.MenuType =" & MenuType & ") AND " _
        & " (billmaster.TrnasID = " & BillTransID & ") GROUP BY takas.TrnasID ORDER BY billmaster.TrnasID;"

        Try

            Using mysqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()

                Using da1 As New MySqlDataAdapter(strQuery, mysqlConn)
                    da1.Fill(mdsOutwardedVouchers, "ExVouchers")
                End Using

                Using da2 As New MySqlDataAdapter(sqlStrTakas, mysqlConn)
                    da2.Fill(mdsOutwardedVouchers, "ExTakas")
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardedVouchers")
        Finally

        End Try
        Return mdsOutwardedVouchers

    End Function

    ''' <summary>
    ''' Returns the IDs that a saved outward bill already references, so a later save can compare
    ''' them with the grid. ExistedVouchers and ExistedTaka hold takas with out_direct = '0'.
    ''' ExistedTaka_DIR holds the direct ones, in out_utn order.
    ''' </summary>
    Public Function GetOutwardedVouchersandTakas(BillTransID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim mds As New DataSet

        ' This query returns pur_billid once for each taka, so a purchase bill with several takas
        ' on this outward bill appears several times.
        Dim strQuery1 As String = "SELECT pur_billid FROM takatrans WHERE out_billid=" & BillTransID & " AND out_direct='0';"
        Dim strQuery2 As String = "SELECT TrnasID FROM takatrans WHERE out_billid=" & BillTransID & " AND out_direct='0';"
        Dim strQuery3 As String = "SELECT TrnasID FROM takatrans WHERE out_billid=" & BillTransID & " AND out_direct='1' ORDER BY out_utn;"

        Try

            ' A connection passed in is used as given and is left for the caller to dispose.
            ' Otherwise a new connection is opened and disposed when the block ends.
            If Not IsNothing(mysqlConn) Then
                Using da1 As New MySqlDataAdapter(strQuery1, mysqlConn)
                    da1.Fill(mds, "ExistedVouchers")
                End Using

                Using da2 As New MySqlDataAdapter(strQuery2, mysqlConn)
                    da2.Fill(mds, "ExistedTaka")
                End Using

                Using da3 As New MySqlDataAdapter(strQuery3, mysqlConn)
                    da3.Fill(mds, "ExistedTaka_DIR")
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()

                    Using da1 As New MySqlDataAdapter(strQuery1, mysqlConn1)
                        da1.Fill(mds, "ExistedVouchers")
                    End Using

                    Using da2 As New MySqlDataAdapter(strQuery2, mysqlConn1)
                        da2.Fill(mds, "ExistedTaka")
                    End Using

                    Using da3 As New MySqlDataAdapter(strQuery3, mysqlConn1)
                        da3.Fill(mds, "ExistedTaka_DIR")
                    End Using
                End Using
            End If


        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardedVouchersandTakas")
        Finally

        End Try

        Return mds

    End Function

    ''' <summary>
    ''' Returns every billsub row whose billid is the given bill. It gives an empty table when there
    ''' are none or when the query fails.
    ''' </summary>
    Public Function GetBillMasterSub(BillMasterID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim mdt As New DataTable

        Dim strQuery As String = "SELECT * FROM billsub WHERE billid=" & BillMasterID & ";"

        Try

            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strQuery, mysqlConn)
                    da.Fill(mdt)
                End Using

            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()

                    Using da As New MySqlDataAdapter(strQuery, mysqlConn1)
                        da.Fill(mdt)
                    End Using

                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetBillMasterSub")
        Finally

        End Try

        Return mdt

    End Function

    ''' <summary>
    ''' Lists each purchase bill that supplies takas to this outward bill, with its takacleared
    ''' flag. GROUP BY gives one row per purchase bill, however many of its takas are used.
    ''' </summary>
    Public Function GetBillMasterTakaClearance(BillMasterID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim mdt As New DataTable

        Dim strQuery As String = "SELECT billmaster.TrnasID,billmaster.takacleared FROM takatrans INNER JOIN billmaster ON " _
        & "(takatrans.pur_billid = billmaster.TrnasID) WHERE (takatrans.out_billid = " & BillMasterID & ") GROUP BY billmaster.TrnasID;"

        Try

            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strQuery, mysqlConn)
                    da.Fill(mdt)
                End Using

            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()

                    Using da As New MySqlDataAdapter(strQuery, mysqlConn1)
                        da.Fill(mdt)
                    End Using

                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetBillMasterTakaClearance")
        Finally

        End Try

        Return mdt

    End Function

    ''' <summary>
    ''' Returns every takatrans row that is currently assigned to the given outward bill.
    ''' </summary>
    Public Function GetOutwardSelectedTaka(BillMasterID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim mdt As New DataTable

        Dim strQuery As String = "SELECT * FROM takatrans WHERE (takatrans.out_billid = " & BillMasterID & ");"

        Try

            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strQuery, mysqlConn)
                    da.Fill(mdt)
                End Using

            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()

                    Using da As New MySqlDataAdapter(strQuery, mysqlConn1)
                        da.Fill(mdt)
                    End Using

                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardSelectedTaka")
        Finally

        End Try

        Return mdt

    End Function

    ''' <summary>
    ''' Like GetOutwardSelectedTaka, but it keeps only rows with a non-zero pur_taka_trans_id, the
    ''' link that GetPurchaseTakaforOurward_Edit follows to the parent purchase taka.
    ''' </summary>
    Public Function GetOutwardPartSelectedTaka(BillMasterID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim mdt As New DataTable

        Dim strQuery As String = "SELECT * FROM takatrans WHERE (takatrans.out_billid = " & BillMasterID & ") AND (takatrans.pur_taka_trans_id <>0);"

        Try

            If Not IsNothing(mysqlConn) Then
                Using da As New MySqlDataAdapter(strQuery, mysqlConn)
                    da.Fill(mdt)
                End Using

            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()

                    Using da As New MySqlDataAdapter(strQuery, mysqlConn1)
                        da.Fill(mdt)
                    End Using

                End Using
            End If

        Catch ex As Exception
            ' This log label is the same as the one in GetOutwardSelectedTaka, so the two
            ' functions cannot be told apart in the error log.
            Exceptions(ex.Message, "GetOutwardSelectedTaka")
        Finally

        End Try

        Return mdt

    End Function

    ''' <summary>
    ''' Passes a btrans ID and a string of taka IDs to the Update_btrans_taka_transid stored
    ''' procedure on a connection it opens itself. The string is passed through unchanged.
    ''' </summary>
    Public Sub UpdateBtransTakatransID(pbtranTransID As Integer, ptakatransids As String)

        Try

            Using mysqlConn As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn.Open()

                Using mySqlCmd As New MySqlCommand("Update_btrans_taka_transid", mysqlConn)

                    mySqlCmd.CommandType = CommandType.StoredProcedure

                    mySqlCmd.Parameters.AddWithValue("pTrnasID", pbtranTransID)
                    mySqlCmd.Parameters.AddWithValue("ptakatransid", ptakatransids)

                    mySqlCmd.ExecuteNonQuery()

                End Using

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBtransTakatransID")
        Finally

        End Try

    End Sub

#End Region

#Region " [Check Outward Taka Clearance and Manage ] "

    ''' <summary>
    ''' Takatransids is a "-" separated list of takatrans IDs saved earlier. Each ID that no grid
    ''' row still holds is deleted when it has no purchase bill (pur_billid = 0). Otherwise its
    ''' outward fields are reset through PrepareUpdate. All of this runs on one shared connection.
    ''' </summary>
    Public Sub CheckOutwardTakaExistanceAndManage(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, Takatransids As String)

        ' A piece that is not numeric, including an empty one from a leading, trailing or doubled
        ' "-", makes CInt throw. The Catch logs the error, and the IDs after that piece are left
        ' untouched.
        Dim arrIDs() As String = Takatransids.Split(New Char() {CChar("-")})

        If arrIDs.Length = 0 Then Exit Sub


        Try

            Using datalayer As New MySqlConnection(dbConnBuildr.ConnectionString)
                datalayer.Open()

                For iRow As Integer = 0 To arrIDs.Length - 1

                    If Not SearchTakaID_in_Grd(flxGrd, CInt(arrIDs(iRow))) Then
                        ' pur_billid = 0 marks a taka row that only the outward side created, so
                        ' it can be deleted. A row tied to a purchase bill must survive, and only
                        ' its outward link is cleared.
                        If EntryExist("takatrans", "TrnasID=" & arrIDs(iRow) & " AND pur_billid=0", datalayer, False) > 0 Then ' DELETE
                            ExecuteQuery("DELETE FROM takatrans WHERE TrnasID=" & arrIDs(iRow) & ";", True, datalayer)
                        Else ' Reset
                            PrepareUpdate(CInt(arrIDs(iRow)), datalayer)
                        End If
                    End If

                Next

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "CheckOutwardTakaExistanceAndManage")
        End Try


    End Sub

    ''' <summary>
    ''' Scans the data rows from row 1 for a takatransid cell equal to the ID. The Val check skips
    ''' blank or zero cells before the comparison.
    ''' </summary>
    Private Function SearchTakaID_in_Grd(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, iTakaID As Integer) As Boolean

        Dim retVal As Boolean = False

        With flxGrd
            For iRow As Integer = 1 To .Rows.Count - 1

                If Val(.Item(iRow, "takatransid")) > 0 Then
                    If .Item(iRow, "takatransid") = iTakaID Then
                        retVal = True
                        Exit For
                    End If
                End If

            Next
        End With

        Return retVal


    End Function

    ''' <summary>
    ''' Builds the Update_out_taka_trans stored procedure call, on the given connection or on a new
    ''' one, and lets UpdateOutwardedTaka add its parameters and run it.
    ''' </summary>
    Private Sub PrepareUpdate(itakatrabsid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing)

        If Not IsNothing(mysqlConn) Then

            Using mySqlCmd As New MySqlCommand("Update_out_taka_trans", mysqlConn)

                mySqlCmd.CommandType = CommandType.StoredProcedure

                UpdateOutwardedTaka(itakatrabsid, mySqlCmd)
            End Using
        Else
            Using datalayer As New MySqlConnection(dbConnBuildr.ConnectionString)
                datalayer.Open()

                Using mySqlCmd As New MySqlCommand("Update_out_taka_trans", datalayer)

                    mySqlCmd.CommandType = CommandType.StoredProcedure

                    UpdateOutwardedTaka(itakatrabsid, mySqlCmd)
                End Using
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Clears the outward assignment of one takatrans row. The UTN and mill code are set to empty
    ''' strings, the mill, bill and rate to 0, and the date to a fixed value. The taka then no
    ''' longer counts as outwarded, and it matches the out_billid = 0 filter that
    ''' GetPurchaseTakaforOurward_New uses.
    ''' </summary>
    Private Sub UpdateOutwardedTaka(itakatrabsid As Integer, mysqlComand As MySqlCommand)

        Try

            With mysqlComand

                ' The parameter names must match the stored procedure's parameters. Each call adds
                ' them to a fresh command, so a command must not be reused, or the names would be
                ' added twice.
                .Parameters.AddWithValue("pTrnasID", itakatrabsid)
                .Parameters.AddWithValue("pout_utn", "")
                .Parameters.AddWithValue("pout_millid", 0)
                .Parameters.AddWithValue("pout_millcode", "")
                .Parameters.AddWithValue("pout_billid", 0)
                .Parameters.AddWithValue("pout_rate", 0)
                .Parameters.AddWithValue("pout_date", Format(New Date(1979, 5, 26), "yyyy-MM-dd"))

                .ExecuteNonQuery()
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "UpdateOutwardedTaka")
        Finally

        End Try

    End Sub

#End Region


#Region "  [ CheckDirectPurchasedTakaExistanceAndManage ]  "

    ''' <summary>
    ''' Handles one directly purchased taka. Takatransids holds a single ID here, not a list. The
    ''' taka is deleted when dtExistedTaka no longer contains it. Otherwise PrepareUpdation rewrites
    ''' it from grid row iflxRow with the bill, btrans, purchase date and weaver values.
    ''' </summary>
    Public Sub CheckDirectPurchasedTakaExistanceAndManage(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, Takatransids As String _
                        , dtExistedTaka As DataTable _
                        , iflxRow As Integer _
                        , billtransid As Integer _
                        , BTRANStransid As Integer _
                        , dPurchaseDate As Date _
                        , pWeaverid As Integer _
                        , pWeaverCode As String)

        Try

            Using datalayer As New MySqlConnection(dbConnBuildr.ConnectionString)
                datalayer.Open()

                ' If Takatransids is not a whole number, CInt throws before any delete. The Catch
                ' logs this, and nothing changes in the database.
                If Not Search_IN_TakaDatatable(dtExistedTaka, CInt(Takatransids)) Then

                    ExecuteQuery("DELETE FROM takatrans WHERE TrnasID=" & Takatransids & ";", True, datalayer)

                Else ' Reset
                    PrepareUpdation(flxGrd, CInt(Takatransids), iflxRow, billtransid, BTRANStransid, dPurchaseDate, pWeaverid, pWeaverCode, datalayer)
                End If


            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "CheckDirectPurchasedTakaExistanceAndManage")
        End Try


    End Sub

    ''' <summary>
    ''' Linear search of dtTaka for a row whose TrnasID equals the ID. A null TrnasID makes
    ''' Integer.Parse throw, and the caller's Catch handles that.
    ''' </summary>
    Private Function Search_IN_TakaDatatable(dtTaka As DataTable, takatransid As Integer) As Boolean

        Dim retVal As Boolean = False

        For Each drv As DataRow In dtTaka.Rows
            If Integer.Parse(drv.Item("TrnasID").ToString) = takatransid Then
                retVal = True
                Exit For
            End If

        Next

        Return retVal


    End Function

    ''' <summary>
    ''' Sets up the Update_taka_trans_Purchase stored procedure call, using the given connection or
    ''' a new one. UpdateDirectPurchasedTaka fills its parameters from the grid and the other
    ''' arguments.
    ''' </summary>
    Private Sub PrepareUpdation(flx As C1.Win.C1FlexGrid.C1FlexGrid _
                                , takatransid As Integer _
                                , oflxItemRow As Integer _
                                , billtransid As Integer _
                                , BTRANStransid As Integer _
                                , pdPurchaseDate As Date _
                                , pWeaverid As Integer _
                                , pWeaverCode As String _
                                , Optional ByVal mysqlConn As MySqlConnection = Nothing)


        ' When called from CheckDirectPurchasedTakaExistanceAndManage, a connection is always
        ' supplied, so the branch that opens a new connection is used only by other callers.
        If Not IsNothing(mysqlConn) Then

            Using mySqlCmd As New MySqlCommand("Update_taka_trans_Purchase", mysqlConn)

                mySqlCmd.CommandType = CommandType.StoredProcedure

                UpdateDirectPurchasedTaka(flx, takatransid, oflxItemRow, billtransid, BTRANStransid, pdPurchaseDate, pWeaverid, pWeaverCode, mySqlCmd)

            End Using
        Else
            Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlConn1.Open()

                Using mySqlCmd As New MySqlCommand("Update_taka_trans_Purchase", mysqlConn1)

                    mySqlCmd.CommandType = CommandType.StoredProcedure

                    UpdateDirectPurchasedTaka(flx, takatransid, oflxItemRow, billtransid, BTRANStransid, pdPurchaseDate, pWeaverid, pWeaverCode, mySqlCmd)

                End Using

            End Using
        End If


    End Sub

#End Region


End Class
