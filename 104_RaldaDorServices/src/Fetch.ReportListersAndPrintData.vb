' Read-only queries against a MySQL connection, each filling and returning a DataTable for list
' screens and printed documents. The Rep_ listers can switch the caller's connection to another
' database for one query and then switch it to a fixed default database. The other methods run on
' whatever database the connection currently has. Slip, bill, lot, receipt/payment and journal
' data are read by transaction id, usually as a header from one method and ordered lines from
' another. Every method catches its own errors and passes the message and a method label to
' Exceptions, then returns the table, which may be empty.
Imports GARRETRA.Structures
Imports MySql.Data.MySqlClient
Imports GARRETRA.Utility
Imports GARRETRA.Constants
Imports GARRETRA.Enumerations
Imports GARRETRA.Models

Partial Public Class Fetch
  Inherits ObjectDisposeClass

#Region " Strings "

#End Region

#Region " Replacement Lister "

  ''' <summary>
  ''' Reads every account group row, sorted by name, into a table named "AcGroupMaster". pCompanyid
  ''' does not affect the query. The other Rep_ listers below follow the same steps and differ only
  ''' in table, sort column and result name.
  ''' </summary>
  Public Function Rep_GrpMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from  acgroupmaster Order by AcGpName;"
    Try
      ' An empty _DatabaseName leaves the connection on its current database, so the query runs
      ' wherever the caller last pointed it.
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        ' TableName is set only after Fill succeeds, so on failure the caller gets an unnamed
        ' table.
        mDt.TableName = "AcGroupMaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_AcGrpMasterLister")
    Finally
      ' This runs on both success and error, but only when a database was passed in. It switches
      ' to GetDBPrefix plus "defaultsas", not back to whatever database was current before the
      ' call.
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern as Rep_GrpMasterLister, reading areamaster ordered by AreaName.
  ''' </summary>
  Public Function Rep_AreaMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from  areamaster Order by AreaName;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "AreaMaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_AreaMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading Itemmaster ordered by ItemName into "ItemMaster".
  ''' </summary>
  Public Function Rep_ItemMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from Itemmaster Order by ItemName;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "ItemMaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_ItemMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading transportermaster ordered by trnsname.
  ''' </summary>
  Public Function Rep_TransMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from transportermaster Order by trnsname;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "transportermaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_TransMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading citymaster ordered by cityname.
  ''' </summary>
  Public Function Rep_CityMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from citymaster Order by cityname;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "citymaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_CityMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading statemaster ordered by stname.
  ''' </summary>
  Public Function Rep_StateMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from statemaster Order by stname;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "statemaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_StateMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading hastemaster ordered by HASTEDESC.
  ''' </summary>
  Public Function Rep_HasteMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from hastemaster Order by HASTEDESC;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "hastemaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_HasteMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading designmaster ordered by design.
  ''' </summary>
  Public Function Rep_DesignMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from designmaster Order by design;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "designmaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_DesignMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Same pattern, reading Menumaster ordered by MenuDesc.
  ''' </summary>
  Public Function Rep_MenuMasterLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    Dim mQry As String = "select * from Menumaster Order by MenuDesc;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "Menumaster"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_MenuMasterLister")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

  ''' <summary>
  ''' Returns only two columns, with each group name wrapped in single quotes. For example, a name
  ''' Cash comes back as 'Cash'.
  ''' </summary>
  Public Function Rep_AcGrp(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _DatabaseName As String = "") As DataTable
    Dim mDt As New DataTable
    ' ORDER BY 2 sorts by the second selected column, the quoted name. The leading quote is the
    ' same on every row, so the order matches sorting by the bare name.
    Dim mQry As String = "select trnasid, CONCAT( ""'"", AcGpName,""'"") AcGpName from acgroupmaster Order by 2;"
    Try
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(_DatabaseName)

      Using mDAdptr As New MySqlDataAdapter(mQry, mysqlconn)
        mDAdptr.Fill(mDt)
        mDt.TableName = "AcGrp"
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "Rep_AcGrp")
    Finally
      If _DatabaseName <> "" Then mysqlconn.ChangeDatabase(Me.GetDBPrefix + "defaultsas")
    End Try

    Return mDt
  End Function

#End Region

#Region " Get Vendor Sales Data"
  ''' <summary>
  ''' Reads all add/less definitions in ShowOrder sequence. There is no database switch, so the
  ''' caller's connection must already be on the right database.
  ''' </summary>
  Public Function GetAddLessMaster(ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = "SELECT * FROM addless_master ORDER BY ShowOrder;"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetAddLessMaster")
    End Try
    Return dt
  End Function

#End Region

#Region " Get Slip/Bill Data"
  ''' <summary>
  ''' Lists the print names registered for one print type, alphabetically.
  ''' </summary>
  Public Function GetPrintNames(pPrint As String, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = "select PrintName from PrintMaster  WHERE Print = @pPrint ORDER BY printname;"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        ' A Nothing pPrint is sent as an empty string, so the query then matches rows whose Print
        ' column is empty rather than failing on a null parameter.
        da.SelectCommand.Parameters.AddWithValue("@pPrint", If(pPrint, ""))
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetPrintNames")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Builds one flat table of a master record, its bill lines and their taka details. Because of
  ''' the left joins, each master row repeats once per matching line and detail. For example, 2
  ''' btrans lines with 3 takadetails each give 6 rows. A master with no lines still gives one row
  ''' with null line columns.
  ''' </summary>
  Public Function GetMstDet(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    ' The integer id is written into the SQL text as a quoted literal. takadetails rows are
    ' matched on both the bill id and the item code of the line.
    Dim Qry As String = " select * from Masters a " & _
                    " left join btrans b on a.trnasid = b.billtransId " & _
                    " left join takadetails c on a.trnasid = c.pur_billId and b.itemcode = c.itemcode " & _
                    " Where a.trnasId =" & "'" & nTransid & "' " & _
                    " ORDER BY a.trnasid,b.SrNo,""taka rowno"";"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetMstDet")
    End Try
    Return dt

  End Function
  ''' <summary>
  ''' Reads only the header row(s) of Masters for one transaction id, without the joins used by
  ''' GetMstDet.
  ''' </summary>
  Public Function GetMasters(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable

    Dim Qry As String = " select * from Masters a " & _
                        " Where a.trnasId =" & "'" + nTransid.ToString() + "' " & _
                        " ORDER BY a.trnasid;"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetMasters")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Reads the btrans lines of one bill in SrNo order. It pairs with GetMasters to give the header
  ''' and body separately.
  ''' </summary>
  Public Function GetTransDetails(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " select * from btrans a " & _
                        " Where a.billtransId =" & "'" + nTransid.ToString() + "' " & _
                        " ORDER BY a.SrNo;"
    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetTransDetails")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Same as GetTransDetails but reads ctrans lines for the bill.
  ''' </summary>
  Public Function GetInvDetails(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " select * from ctrans a " & _
                        " Where a.billtransId =" & "'" + nTransid.ToString() + "' " & _
                        " ORDER BY a.SrNo;"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetInvDetails")
    End Try
    Return dt
  End Function
#End Region

#Region " Get Issue/Receipt Data"

  ''' <summary>
  ''' Returns every takas row for one bill and item, ordered by trnasid. cLotNo does not take part
  ''' in the filter here, unlike the inward and outward variants.
  ''' </summary>
  Public Function GetPurSubDet(ByVal nTransid As Integer, ByVal nItemcode As Integer, ByVal cLotNo As String, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " select * from takas a " & _
                        " Where a.billId   = " + "'" + (nTransid.ToString()) + "' " + _
                        " and a.itemcode = " + "'" + (nItemcode.ToString()) + "' " + _
                        " ORDER BY trnasid;"
    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetPurSubDet")
    End Try
    Return dt
  End Function

  ''' <summary>
  ''' Lists outward taka rows for one bill, item and lot. Each row is linked to the taka it came
  ''' from (contakarow) and to that taka's bill number. The item screen name and description come
  ''' from the bill line.
  ''' </summary>
  Public Function GetOutwardSubDet(ByVal nTransid As Integer, ByVal nItemcode As Integer, ByVal cLotNo As String, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable

    ' TakaNo is the last three characters of takarow as a number. For example, takarow "AB00012"
    ' has length 7, substr starts at 5 and takes "012", which gives 12. Rows with zero qty or zero
    ' pcs are excluded. Grouping by trnasid, itemcode and billid collapses join duplicates to one
    ' row per taka. Missing item names come back as empty strings rather than null.
    Dim Qry As String = " select  `a`.`contakarow` AS `takarow`,`a`.`trnasid` AS `TRNASID`, `a`.`itemcode` AS `ITEMCODE`,          `a`.`billid` AS `BILLID`,`d`.`billno` AS `billno`,           ifnull(`e`.`ITEM_SCREEN_NAME`,_latin1'') AS `ITEM_SCREEN_NAME`,          ifnull(`e`.`DESC1`,_latin1'') AS `ITEM_NAME`,          cast(substr(`a`.`takarow`,(length(`a`.`takarow`) - 2),3) as unsigned) AS `TakaNo`,           `a`.`pcs` AS `TAKA PCS`,`a`.`lotno` AS `lotno`,`a`.`WEIGHT` AS `WEIGHT`,          `a`.`lotno` AS `LotNo`, `a`.`WTSHRT` AS `WTSHRT`,`a`.`qty` AS `TAKA MTRS`  " & _
                       "from  ((((`takas` `a` left join `takas` `c` on((`c`.`takarow` = `a`.`contakarow`))) left join `billmaster` `d` on((`d`.`TrnasID` = `c`.`billid`)))  left join `btrans` `e` on((`e`.`BILLTRANSID` = `a`.`billid`) and (`e`.`ITEMCODE` = `a`.`itemcode`)))" & _
                      " left join `itemmaster` `f` on((`f`.`TRNASID` = `a`.`itemcode`)))  where  ((`a`.`qty` <> 0) and (`a`.`pcs` <> 0)) " & _
                      " and a.billId   = " + "'" + (nTransid.ToString()) + "' " + _
                      " and a.LotNo = @cLotNo" + _
                      " and a.itemcode = " + "'" + (nItemcode.ToString()) + "' " + _
                      " group by  `a`.`trnasid`,`a`.`itemcode`,`a`.`billid` " & _
                      " ORDER BY A.trnasid;"
    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        ' CommandTimeout is in seconds, so this value allows the query to run for a very long time
        ' before the provider gives up.
        da.SelectCommand.CommandTimeout = 360000
        ' The lot number is the only value sent as a parameter. A Nothing lot becomes an empty
        ' string, which matches only rows with an empty LotNo.
        da.SelectCommand.Parameters.AddWithValue("@cLotNo", If(cLotNo, ""))
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetOutSubDet")
    End Try
    Return dt
  End Function

  ''' <summary>
  ''' Returns the raw takas rows for one bill, item and lot. They are sorted numerically by the same
  ''' last-three-character taka number used in GetOutwardSubDet, so taka 010 follows 009 rather than
  ''' sorting as text.
  ''' </summary>
  Public Function GetInwardSubDet(ByVal nTransid As Integer, ByVal nItemcode As Integer, ByVal cLotNo As String, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " select * from takas a " & _
                        " Where a.billId   = " + "'" + (nTransid.ToString()) + "' " + _
                      " and a.LotNo = @cLotNo" + _
                      " and a.itemcode = " + "'" + (nItemcode.ToString()) + "' " + _
                        " ORDER BY cast(substr(a.`takarow`,(length(a.`takarow`) - 2),3) as unsigned);"
    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.SelectCommand.Parameters.AddWithValue("@cLotNo", If(cLotNo, ""))
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetInSubDet")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Returns production boxes for one transaction, with the item name as Denier. It first checks
  ''' that productionmst exists, so it returns an empty table instead of an error where that table
  ''' is absent.
  ''' </summary>
  Public Function GetProductionSubDet(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim dtSchema As New DataTable
    Try
      ' SHOW TABLE STATUS LIKE returns one row per matching table in the current database, so zero
      ' rows means the table is not there.
      Dim Qrychk As String = "SHOW TABLE status LIKE 'productionmst'"

      ' When no connection is passed in, a new one is opened from dbConnBuildr's connection string
      ' and disposed at the end of the Using block. A passed connection is used as is and left
      ' open.
      If Not IsNothing(mysqlconn) Then
        Using daSchema As New MySqlDataAdapter(Qrychk, mysqlconn)
          daSchema.Fill(dtSchema)
        End Using
      Else
        Using mysqlconn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
          mysqlconn1.Open()
          Using daSchema As New MySqlDataAdapter(Qrychk, mysqlconn1)
            daSchema.Fill(dtSchema)
          End Using
        End Using
      End If

      ' The data query runs only if the existence check found the table. Otherwise dt is returned
      ' empty with no error.
      If dtSchema.Rows.Count > 0 Then
        ' The left join keeps boxes whose ItemId has no itemmaster row, and ifnull turns their
        ' Denier into an empty string.
        Dim Qry As String = " select a.`BoxNo`, a.`Colour`," & _
  " a.`EntryDate`, a.`GrossWt`, a.`LotNo`," & _
  " a.`NetWt`, a.`TareWt`, a.`TareWt`," & _
  " a.`Twist`, a.`Units`, ifnull(b.`ITEMNAME`,'') Denier " & _
  " from productionmst a " & _
  " left join itemmaster b on a.`ItemId` = b.`TRNASID`" & _
  " Where a.TrnasId   = " & "'" + (nTransid.ToString()) + "' " & _
  " ORDER BY a.trnasid;"

        ' Repeats the same connection choice as the schema check, so a caller passing Nothing gets
        ' a second, separate connection for the data query.
        If Not IsNothing(mysqlconn) Then
          Using da As New MySqlDataAdapter(Qry, mysqlconn)
            da.Fill(dt)
          End Using
        Else
          Using mysqlconn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
            mysqlconn1.Open()
            Using da As New MySqlDataAdapter(Qry, mysqlconn1)
              da.Fill(dt)
            End Using
          End Using
        End If
      End If

    Catch ex As Exception
      Exceptions(ex.Message, "GetProductionSubDet")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Reads all add/less entries stored against one bill id, in no specified order.
  ''' </summary>
  Public Function GetAddLess(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = "select * from AddLessMst where BILLID = '" + (nTransid.ToString()) + "';"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlconn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetAddLess")
    End Try
    Return dt
  End Function

#End Region

#Region " RecPaymaster "
  ''' <summary>
  ''' Reads the receipt/payment header row(s) for one transaction id. No return type is declared,
  ''' but the value returned is the DataTable.
  ''' </summary>
  Public Function GetRecPayMst(ByVal nTransId As Integer, ByVal mysqlConn As MySqlConnection)
    Dim dt As New DataTable
    Dim Qry As String = "select * from RecPayMst where TrnasId = '" & (nTransId.ToString()) & "'"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlConn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetRecPayMst")
    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Reads the detail lines of a receipt/payment slip by SlipId in SrNo order. Errors are reported
  ''' under the label "GetRecPayMst".
  ''' </summary>
  Public Function GetRecPayDet(ByVal nTransId As Integer, ByVal mysqlConn As MySqlConnection)
    Dim dt As New DataTable
    Dim Qry As String = "select * from `recdtrn_trans` where SlipId = '" & (nTransId.ToString()) & "' order by SrNo"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlConn)
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetRecPayMst")
    End Try
    Return dt
  End Function
#End Region

#Region " Get Journal Data"

  ''' <summary>
  ''' Reads journal detail lines for one master id in SrNo order. The id is a string and is sent as
  ''' a parameter. A Nothing id becomes an empty string, which matches only rows with an empty
  ''' MasterTransID.
  ''' </summary>
  Public Function GetJourDet(ByVal nTransId As String, ByVal mysqlConn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " select * from JourDet " & _
                        " where MasterTransID = @nTransId order by SrNo"

    Try
      Using da As New MySqlDataAdapter(Qry, mysqlConn)
        da.SelectCommand.Parameters.AddWithValue("@nTransId", If(nTransId, ""))
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetJourDet")
    Finally

    End Try
    Return dt
  End Function
  ''' <summary>
  ''' Reads the journal header fields (id, voucher number, slip number, date) for one id, passed as
  ''' a parameter like in GetJourDet.
  ''' </summary>
  Public Function GetJourMst(ByVal nTransId As String, ByVal mysqlConn As MySqlConnection) As DataTable
    Dim dt As New DataTable
    Dim Qry As String = " SELECT journaltrn.TrnasID,journaltrn.VoucherNo,journaltrn.SlipNo, " & _
                        "       journaltrn.TransDate " & _
                        " FROM journaltrn  where `journaltrn`.`TrnasID` = @nTransId"
    Try
      Using da As New MySqlDataAdapter(Qry, mysqlConn)
        da.SelectCommand.Parameters.AddWithValue("@nTransId", If(nTransId, ""))
        da.Fill(dt)
      End Using
    Catch ex As Exception
      Exceptions(ex.Message, "GetJourMst")
    Finally

    End Try
    Return dt
  End Function

#End Region
End Class
