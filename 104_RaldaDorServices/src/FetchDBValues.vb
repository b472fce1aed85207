' Reads item, design, report-template and menu records from a MySQL database through MySqlClient
' and returns them as numbers, strings, DataTables or DataSets. Two methods also insert a
' zero-balance row when an item has none for a company. Most methods take an optional connection.
' When none is given, they open their own from dbConnBuildr.ConnectionString and dispose it before
' returning, so callers can pass one shared connection across several calls. Every method catches
' exceptions, hands the message and a label to Exceptions, and returns the value it held at that
' point, usually its initial default, so an error looks like an empty result. GenerateDesignNo
' chains GetLastRecord and CheckNumericExistance to build the next design code from the newest
' designmaster row.
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor.Common

Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Returns OPE_STOCK from the item_stran row for this item and company. If several rows match,
    ''' the last one read wins. If no row with a non-null OPE_STOCK is found, it inserts a row with
    ''' zero opening, balance and closing stock and returns 0. If that insert fails, it shows a
    ''' message box and returns -26051979 as its failure marker.
    ''' </summary>
    Public Function GetItemOpBalance(ItemTransID As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Double
        Dim mRetValue As Double = 0
        Dim mEntryExist As Boolean = False
        Dim objDR As MySqlDataReader = Nothing
        ' Holds only a connection this method opened itself, so the Finally block disposes that
        ' one and never a connection the caller passed in.
        Dim mOwnConn As MySqlConnection = Nothing
        Dim mSQLQuery As String = "SELECT OPE_STOCK FROM item_stran WHERE ITEMCODE=" & ItemTransID & " AND CO_ID=" & CompanyID & ";"

        Try
            If IsNothing(mysqlConn) Then
                mOwnConn = New MySqlConnection(dbConnBuildr.ConnectionString)
                mOwnConn.Open()
                ' From here on the caller's connection and an owned one are used the same way, so
                ' the read, GetMaxNo and the insert all share one connection.
                mysqlConn = mOwnConn
            End If

            Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn)
                objDR = Sqlcmd.ExecuteReader
                If objDR.HasRows Then
                    ' mEntryExist becomes True only for a non-null OPE_STOCK, so a matching row
                    ' holding NULL still leads to the insert below.
                    While objDR.Read
                        If Not objDR.IsDBNull(0) Then
                            mRetValue = objDR("OPE_STOCK")
                            mEntryExist = True
                        End If
                    End While
                End If
                ' The reader must be closed before GetMaxNo and ExecuteQuery run on the same
                ' connection, since MySqlClient allows only one open reader per connection.
                If Not IsNothing(objDR) Then objDR.Close()
            End Using

            If mEntryExist = False Then
                ' The new TRNASID comes from GetMaxNo, read on the same connection; a False result
                ' from ExecuteQuery is treated as failure.
                If ExecuteQuery("INSERT INTO item_stran (TRNASID,ITEMCODE,CO_ID,OPE_STOCK,BALANCE,CLO_STOCK) VALUES (" & GetMaxNo("item_stran", "TRNASID", "", mysqlConn) & "," & ItemTransID & "," & CompanyID & "," & 0 & "," & 0 & "," & 0 & ");", True, mysqlConn) = False Then
                    MessageBox.Show("Could not add new entry into items sub-transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    mRetValue = -26051979
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemOpBalance")
        Finally
            ' Covers the path where an exception is thrown while the reader is still open.
            If Not IsNothing(objDR) Then objDR.Close()
            If Not IsNothing(mOwnConn) Then mOwnConn.Dispose()
        End Try

        Return mRetValue
    End Function

    ''' <summary>
    ''' Ensures btrans has an opening row, with BillTransID -1, for this item and company. If
    ''' EntryExist returns a nonzero value, that value is returned unchanged and nothing is
    ''' inserted. Otherwise a row with PQty 0 is inserted, and the method returns 0 on success or
    ''' -26051979 when ExecuteQuery reports failure.
    ''' </summary>
    Public Function GetItem_btran_OpBalance(ItemTransID As Integer, CompanyID As Integer, sItemDesc As String, sAcYear As String, mysqlConn As MySqlConnection) As Double
        Dim mRetValue As Double = 0
        Dim mEntryExist As Boolean = False

        Dim mRetStatus As Boolean = True

        Try
            mRetValue = EntryExist("btrans", "BillTransID=-1 AND CompanyID=" & CompanyID & " AND ItemCode=" & ItemTransID, mysqlConn, False)
            If mRetValue = 0 Then
                ' Desc1 is trimmed, upper-cased, cut to its first 30 characters, stripped of
                ' apostrophes and then escaped. billDt is built from the string "01/04/" plus
                ' sAcYear, parsed with Date.Parse under the current culture and written as
                ' yyyy-MM-dd. A day-first culture reads it as 1 April; a month-first culture reads
                ' it as 4 January.
                mRetStatus = ExecuteQuery("INSERT INTO btrans (TrnasID,BillTransID,PQty,CompanyID,ItemCode,Desc1,billDt) VALUES (" & GetMaxNo("btrans", "TrnasID", "", mysqlConn) & "," & -1 & "," & 0 & "," & CompanyID & "," & ItemTransID & ",'" & MySqlHelper.EscapeString(Replace(Mid(sItemDesc.Trim.ToUpper, 1, 30), "'", "")) & "','" & Format(Date.Parse("01/04/" & sAcYear), "yyyy-MM-dd") & "');", True, mysqlConn)
                If mRetStatus = False Then mRetValue = -26051979
            End If
        Catch ex As Exception
            ' Errors here are reported under the label GetItemOpBalance.
            Exceptions(ex.Message, "GetItemOpBalance")
        Finally
        End Try

        Return mRetValue
    End Function

    ''' <summary>
    ''' Returns every row whose key equals the largest key in the table, normally one row. The
    ''' result is an empty table when the table has no rows or the query fails. The table and column
    ''' names are joined into the SQL text, so they must be plain identifiers chosen by code.
    ''' </summary>
    Public Function GetLastRecord(pTableName As String, pPrimaryKey As String, mysqlconn As MySqlConnection) As DataTable
        Dim mDataTbl As New DataTable
        Dim mSQLQuery As String = "SELECT * FROM " & pTableName & " WHERE (" & pPrimaryKey & "= (" & _
                        "SELECT MAX(" & pPrimaryKey & ") AS FIELD_1 FROM " & pTableName & "));"

        Try
            Using obj As New MySqlDataAdapter(mSQLQuery, mysqlconn)
                ' DbDataAdapter.Fill opens the connection if it is closed and restores its
                ' previous state afterwards.
                obj.Fill(mDataTbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLastRecord")
        End Try
        Return mDataTbl
    End Function

    Public Function GetDesignMaster(mysqlConn As MySqlConnection) As DataTable
        Dim mDataTbl As New DataTable
        Dim mSQLQuery As String
        ' The left join keeps designs that have no matching quality item; IFNULL turns their
        ' ITEMNAME into a single space instead of DBNull.
        mSQLQuery = "SELECT designmaster.*,IFNULL(itemmaster.ITEMNAME,SPACE(1)) AS ITEMNAME FROM designmaster LEFT OUTER JOIN itemmaster ON (designmaster.QUALITYID = itemmaster.TRNASID);"
        Try
            Using obj As New MySqlDataAdapter(mSQLQuery, mysqlConn)
                obj.Fill(mDataTbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetDesignMaster")
        Finally
        End Try
        Return mDataTbl
    End Function

    ''' <summary>
    ''' Builds the next design code from the DESIGN value of the newest designmaster row. Its
    ''' non-digit characters are kept in order and its digits are joined, read with Val and
    ''' increased by one. For example, "DS-0041" gives "DS-" and "0041", which becomes "DS-42", so
    ''' leading zeros are lost. "A1B2" gives "AB13". Returns an empty string when there are no rows,
    ''' no digits, or an error.
    ''' </summary>
    Public Function GenerateDesignNo(mysqlconn As MySqlConnection, itemid As Integer) As String
        Dim mRetStr As String = ""
        Dim sArr As String()
        Dim mNumExist As Boolean = False

        Dim mItemDataTable As New DataTable
        Try
            mItemDataTable = GetLastRecord("designmaster", "TRNASID", mysqlconn)
            If mItemDataTable.Rows.Count > 0 Then
                For Each row As DataRow In mItemDataTable.Rows()
                    sArr = CheckNumericExistance(row("DESIGN").ToString, mNumExist).Split(";")
                    ' sArr(0) holds the non-digit part and sArr(1) the digit part, in the
                    ' "text;digits" form that CheckNumericExistance returns.
                    If mNumExist = True Then mRetStr = sArr(0) & (Val(sArr(1)) + 1).ToString
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateDesignNo")
        Finally
            sArr = Nothing
            mItemDataTable.Dispose()
        End Try
        Return mRetStr
    End Function

    ''' <summary>
    ''' Walks pString one character at a time and splits it into characters IsNumeric accepts, such
    ''' as 0-9, and all other characters. Each group keeps its original order. Returns
    ''' "others;digits" and sets pNumericExist when at least one digit was seen. An empty string
    ''' returns ";" with the flag False.
    ''' </summary>
    Private Function CheckNumericExistance(pString As String, ByRef pNumericExist As Boolean) As String
        Dim mAppendStr As String = ""
        Dim mCheckStr As String = ""
        Dim mNonNumStr As String = ""
        Try
            ' The ByRef flag is reset first so it reflects only this call, even though callers
            ' reuse the same variable.
            pNumericExist = False
            For mIndex As Integer = 1 To pString.Length
                mCheckStr = Mid(pString, mIndex, 1)
                If IsNumeric(mCheckStr) = True Then
                    pNumericExist = True
                    mAppendStr = mAppendStr & mCheckStr
                Else
                    mNonNumStr = mNonNumStr & mCheckStr
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckNumericExistance")
        End Try
        Return mNonNumStr & ";" & mAppendStr
    End Function

    Public Function GetItemGroups(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        ' DISTINCT with ORDER BY yields each group name once, in sorted order.
        Dim sqlQry As String = "SELECT DISTINCT itemmaster.GpName FROM itemmaster ORDER BY itemmaster.GpName;"
        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sqlQry, mysqlConn)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sqlQry, mysqlConn1)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemGroups")
        Finally
        End Try
        Return dsDataSet
    End Function
    ''' <summary>
    ''' Returns "ItemRate;ItemVatPer;RateIncOfVAT;ItemGpID" for the item, for example "120.5;5;1;3",
    ''' so callers split on ';'. The result is an empty string when the item is missing or ItemRate
    ''' is NULL.
    ''' </summary>
    Public Function GetItemData(ItemTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim mRetValue As String = ""
        Dim objDR As MySqlDataReader = Nothing
        Dim mSQLQuery As String = "SELECT ItemRate,ItemVatPer,RateIncOfVAT,ItemGpID FROM itemmaster WHERE TrnasID=" & ItemTransID & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn)
                    objDR = Sqlcmd.ExecuteReader
                    If objDR.HasRows Then
                        While objDR.Read
                            ' Only column 0 is checked for NULL. A NULL in any other column makes
                            ' GetString throw, and the catch then returns whatever mRetValue
                            ' already held.
                            If Not objDR.IsDBNull(0) Then mRetValue = objDR.GetString("ItemRate") & ";" & objDR.GetString("ItemVatPer") & ";" & objDR.GetString("RateIncOfVAT") & ";" & objDR.GetString("ItemGpID")
                        End While
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn1)
                        objDR = Sqlcmd.ExecuteReader
                        If objDR.HasRows Then
                            While objDR.Read
                                If Not objDR.IsDBNull(0) Then mRetValue = objDR.GetString("ItemRate") & ";" & objDR.GetString("ItemVatPer") & ";" & objDR.GetString("RateIncOfVAT") & ";" & objDR.GetString("ItemGpID")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemData")
        Finally
            ' The reader is closed here for both branches, including when reading throws.
            If Not IsNothing(objDR) Then objDR.Close()
        End Try
        Return mRetValue
    End Function
    ''' <summary>
    ''' Lists a company's items whose ItemName starts with ItemName, so the default empty string
    ''' lists all of them. Each row also sums PQty and Qty over the item's btrans rows. Because of
    ''' the left outer join, items with no btrans rows still appear, with NULL sums.
    ''' </summary>
    Public Function GetItems(CompanyID As Integer, Optional ItemName As String = "", Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        Dim sSQLQuery As String = ""
        Try
            ' Apostrophes are removed before the name is bound to @ItemName. The LIKE wildcards %
            ' and _ are left in, so they still act as patterns. A Nothing ItemName throws here and
            ' ends in an empty DataSet.
            ItemName = ItemName.Replace("'", "")
            sSQLQuery = "SELECT itemmaster.TrnasID,itemmaster.ItemName,itemmaster.ItemDesc,itemmaster.ItemRate,itemmaster.ItemSaleRate,itemmaster.ItemVatPer,itemmaster.RateIncOfVAT, itemmaster.ItemGpID, SUM(btrans.PQty) AS PQuantity, SUM(btrans.Qty) AS SQuantity FROM itemmaster LEFT OUTER JOIN btrans ON (itemmaster.TrnasID = btrans.ItemCode) WHERE itemmaster.CompanyID =" & CompanyID & " AND itemmaster.ItemName LIKE CONCAT(@ItemName, '%') GROUP BY itemmaster.TrnasID, itemmaster.ItemName, itemmaster.ItemDesc, itemmaster.ItemRate, itemmaster.ItemSaleRate, itemmaster.ItemVatPer, itemmaster.RateIncOfVAT, itemmaster.ItemGpID ORDER BY itemmaster.ItemName;"

            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    obj.SelectCommand.Parameters.AddWithValue("@ItemName", ItemName)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.SelectCommand.Parameters.AddWithValue("@ItemName", ItemName)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItems")
        Finally
        End Try
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Returns the ItemName of the itemmaster row with this TrnasID, or an empty string when there
    ''' is no such row or its name is NULL.
    ''' </summary>
    Public Function GetItemQualityName(itemid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As String
        Dim mRetValue As String = ""
        Dim objDR As MySqlDataReader = Nothing
        Dim mSQLQuery As String = "SELECT itemmaster.ItemName FROM itemmaster WHERE itemmaster.TrnasID=" & itemid & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn)
                    objDR = Sqlcmd.ExecuteReader
                    If objDR.HasRows Then
                        While objDR.Read
                            If Not objDR.IsDBNull(0) Then mRetValue = objDR("ItemName")
                        End While
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn1)
                        objDR = Sqlcmd.ExecuteReader
                        If objDR.HasRows Then
                            While objDR.Read
                                If Not objDR.IsDBNull(0) Then mRetValue = objDR("ItemName")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemQualityName")
        Finally
            If Not IsNothing(objDR) Then objDR.Close()
        End Try
        Return mRetValue
    End Function
    ''' <summary>
    ''' Returns every repdesgnr_child row belonging to the template whose master TrnasID is given.
    ''' </summary>
    Public Function GetReportTemplatesChildDetails(mTransID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        Dim sSQLQuery As String = "SELECT * FROM repdesgnr_child WHERE MasterTrnasID=" & mTransID & ";"
        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetReportTemplatesChildDetails")
        Finally
        End Try
        Return dsDataSet
    End Function
    ''' <summary>
    ''' Returns one row per template column, ordered by ColOrder, with the master's header, title,
    ''' margins and orientation repeated on each row. Because the join is an inner join, a template
    ''' with no child rows yields an empty table.
    ''' </summary>
    Public Function GetReportTemplatesDetails(MasterTemplateID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        Dim sSQLQuery As String

        sSQLQuery = "SELECT repdesgnr_master.Header as Header,repdesgnr_master.RepTitle as RepTitle,repdesgnr_master.TopMargin as TopMargin,repdesgnr_master.BottomMargin as BottomMargin,repdesgnr_master.LeftMargin as LeftMargin,repdesgnr_master.RightMargin as RightMargin,repdesgnr_master.Landscape as Landscape,repdesgnr_child.DBFieldName as DBFieldName,repdesgnr_child.ColHead as ColHead,repdesgnr_child.ColWidth as ColWidth,repdesgnr_child.ColOrder as ColOrder,repdesgnr_child.ShowTotal as ShowTotal,repdesgnr_child.Expression as Expression,repdesgnr_child.TextAlign as TextAlign,repdesgnr_child.DB_Expression as DB_Expression FROM " _
                & "repdesgnr_master INNER JOIN repdesgnr_child ON (repdesgnr_master.TrnasID = repdesgnr_child.MasterTrnasID) WHERE (repdesgnr_master.TrnasID =" & MasterTemplateID & ") ORDER BY repdesgnr_child.ColOrder;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetReportTemplatesDetails")
        Finally
        End Try
        Return dsDataSet
    End Function

    ''' <summary>
    ''' With an empty Symbol, lists the TrnasID and TemplName of all templates; otherwise, only
    ''' those whose ReportType equals Symbol.
    ''' </summary>
    Public Function GetReportTemplateNameAndID(Optional Symbol As String = "", Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        Dim sSQLQuery As String = ""

        ' This check runs before the Try, so a Nothing Symbol throws to the caller instead of
        ' reaching Exceptions.
        If Symbol.Length > 0 Then
            sSQLQuery = "SELECT TrnasID, TemplName FROM repdesgnr_master WHERE ReportType=@ReportType;"
        Else
            sSQLQuery = "SELECT TrnasID, TemplName FROM repdesgnr_master;"
        End If

        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    ' @ReportType is added in both cases, even though only the filtered query
                    ' contains that placeholder.
                    obj.SelectCommand.Parameters.AddWithValue("@ReportType", Symbol)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.SelectCommand.Parameters.AddWithValue("@ReportType", Symbol)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetReportTemplates")
        Finally
        End Try
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Always opens its own connection and calls the stored procedure Delete_Templates with
    ''' pTrnasID. It returns True as soon as the call finishes without an exception, whatever the
    ''' number of rows affected, and False when an exception is caught.
    ''' </summary>
    Public Function RemoveReportTemplate(mTransID As Integer) As Boolean
        Dim mRetStatus As Boolean = False
        Try
            Using cn As New MySqlConnection(dbConnBuildr.ConnectionString)
                cn.Open()
                Using cmd As New MySqlCommand("Delete_Templates", cn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("pTrnasID", mTransID)
                    cmd.ExecuteNonQuery()
                    mRetStatus = True
                End Using
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "RemoveReportTemplate")
        Finally
        End Try

        Return mRetStatus
    End Function
    ''' <summary>
    ''' Returns the TrnasID of the imp_acctrans row for this account and company, 0 when none
    ''' exists, or the last one read when several match.
    ''' </summary>
    Public Function SearchCompanyIDInImportAccount(AccountID As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim l_Retvalue As Integer = 0
        Dim objDR As MySqlDataReader = Nothing
        Dim mSQLQuery As String = "SELECT TrnasID FROM imp_acctrans WHERE AccID=" & AccountID & " AND CompanyID=" & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn)
                    objDR = Sqlcmd.ExecuteReader
                    If objDR.HasRows Then
                        While objDR.Read
                            If Not objDR.IsDBNull(0) Then l_Retvalue = objDR("TrnasID")
                        End While
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn1)
                        objDR = Sqlcmd.ExecuteReader
                        If objDR.HasRows Then
                            While objDR.Read
                                If Not objDR.IsDBNull(0) Then l_Retvalue = objDR("TrnasID")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchCompanyIDInImportAccount")
        Finally
            If Not IsNothing(objDR) Then objDR.Close()
        End Try
        Return l_Retvalue
    End Function

    ''' <summary>
    ''' Returns the TrnasID of the menumaster row linked to this account transaction and company, 0
    ''' when none exists, or the last one read when several match.
    ''' </summary>
    Public Function SearchAccEntryINMenuMaster(mAcTransID As Integer, CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        Dim l_Retvalue As Integer = 0
        Dim objDR As MySqlDataReader = Nothing
        Dim mSQLQuery As String = "SELECT TrnasID FROM menumaster WHERE AcTrnasID=" & mAcTransID & " AND CompanyID=" & CompanyID & ";"

        Try
            If Not IsNothing(mysqlConn) Then
                Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn)
                    objDR = Sqlcmd.ExecuteReader
                    If objDR.HasRows Then
                        While objDR.Read
                            If Not objDR.IsDBNull(0) Then l_Retvalue = objDR("TrnasID")
                        End While
                    End If
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using Sqlcmd As New MySqlCommand(mSQLQuery, mysqlConn1)
                        objDR = Sqlcmd.ExecuteReader
                        If objDR.HasRows Then
                            While objDR.Read
                                If Not objDR.IsDBNull(0) Then l_Retvalue = objDR("TrnasID")
                            End While
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAccEntryINMenuMaster")
        Finally
            If Not IsNothing(objDR) Then objDR.Close()
        End Try
        Return l_Retvalue
    End Function

#Region "FETCHING GARRETRA REPORT TEMPLATES"
    ''' <summary>
    ''' Returns every row of sasoptions using the caller's connection; this method has no path that
    ''' opens its own connection.
    ''' </summary>
    Public Function GetGarretraOption(mysqlConn As MySqlConnection) As DataTable
        Dim mDataTbl As New DataTable
        Dim mSQLQuery As String = "SELECT * FROM sasoptions;"

        Try
            Using obj As New MySqlDataAdapter(mSQLQuery, mysqlConn)
                obj.Fill(mDataTbl)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAllOptions")
        Finally
        End Try

        Return mDataTbl
    End Function

    Public Function GetReportMenu(Optional mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim dsDataSet As New DataSet
        Dim sSQLQuery As String
        ' Both bounds are strict, so only TRNASID values 4002 through 4098 are returned.
        sSQLQuery = "SELECT * from MENU_RUN WHERE TRNASID > 4001 AND TRNASID < 4099;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    obj.Fill(dsDataSet)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.Fill(dsDataSet)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetReportMenu")
        Finally
        End Try
        Return dsDataSet
    End Function
    ''' <summary>
    ''' Reads repdsg_master from the database whose name is GetDBPrefix followed by "defaultsas".
    ''' For example, a prefix of "abc_" gives abc_defaultsas.repdsg_master. The integer is compared
    ''' to rep_tag as a quoted string, and rows come back ordered by TrnasID.
    ''' </summary>
    Public Function GetRPTs(pparantmnuid As Integer, Optional mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim dtDatatable As New DataTable
        Dim sSQLQuery As String
        sSQLQuery = "SELECT * from " & GetDBPrefix & "defaultsas.repdsg_master WHERE (rep_tag='" & pparantmnuid.ToString & "') order by TrnasID;"

        Try
            If Not IsNothing(mysqlConn) Then
                Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn)
                    obj.Fill(dtDatatable)
                End Using
            Else
                Using mysqlConn1 As New MySqlConnection(dbConnBuildr.ConnectionString)
                    mysqlConn1.Open()
                    Using obj As New MySqlDataAdapter(sSQLQuery, mysqlConn1)
                        obj.Fill(dtDatatable)
                    End Using
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetRPTs")
        Finally
        End Try
        Return dtDatatable
    End Function
#End Region

End Class
