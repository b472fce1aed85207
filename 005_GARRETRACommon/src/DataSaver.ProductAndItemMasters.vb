' Writes master and opening-stock records to MySQL tables: opening stock rows in btrans, product
' groups, transporters, haste descriptions, item masters and per-design item sub-entries. Most
' methods follow one pattern. They read the table's columns through _Services.GetSchema, then
' build the INSERT column list from each row's colname. They walk the same rows again so each
' value lines up with its column, filling known columns from parameters through GetValueToSave and
' every other column through GetDefaultColumnValue. New keys come from a GetMaxNo call made just
' before the insert, and errors are shown in an XtraMessageBox and turned into a False or 0
' result.
Imports GARRETRA.Options
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Data
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports DevExpress.XtraGrid
Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Inserts one opening-stock row into btrans, marked by billtransid -1. Returns True only when
    ''' the insert query succeeds. If the optional delete fails, the method leaves with False and
    ''' inserts nothing.
    ''' </summary>
    Public Function SaveProductOpening(ByVal DESC1 As String, ByVal PER As String, ByVal PCS As Integer, ByVal QTY As Double, ByVal RATE As Double, ByVal COMPANYID As Integer, _
                                       ByVal ITCODE As String, ByVal ITEMCODE As Integer, ByVal BILLDT As String, ByVal MENU_TYPE As Integer, ByVal mysqlConn As MySqlConnection, Optional ByVal DeleteInsert As Boolean = False) As Boolean
        Dim willReturn As Boolean = False
        Dim strQuery As String = ""
        Dim sql As String = ""
        Dim valueList As String = ""
        Dim defaultValue As String = ""
        Dim Amount As Double = 0
        Dim tbl As New DataTable

        '-------------For TransId 
        Dim lastNumber As Integer = 0
        '----------------------

        Try
            ' The wait cursor is put back to the default in the Finally block, so it is restored
            ' on every exit path.
            Cursor.Current = Cursors.WaitCursor
            ' The schema rows drive both the column list and the value list, so the two loops
            ' below must walk tbl.Rows in the same order or values land in the wrong columns.
            tbl = _Services.GetSchema("btrans", mysqlConn.Database, mysqlConn).Tables(0)

            If DeleteInsert = True Then
                ' Removes every opening row (billtransid -1) for this menu type and company, not
                ' only rows for this item, so rows written by earlier calls for the same menu type
                ' and company are removed too.
                strQuery = "delete from btrans where (btrans.menu_type=" & MENU_TYPE & ") and (btrans.billtransid=-1) and (btrans.companyid=" & COMPANYID & "); commit;"
                If _Services.ExecuteQuery(strQuery, True, mysqlConn) = False Then
                    ' Exit Try skips the insert but still runs Finally, and willReturn stays
                    ' False.
                    Exit Try
                End If
            End If

            ' The filter limits the number to opening rows of this menu type, and the value is
            ' used both as srno and inside the transaction id below.
            lastNumber = _commonfnc.GetMaxNo("btrans", "srno", mysqlConn, "(btrans.menu_type = " & MENU_TYPE & ") and (btrans.billtransid = -1)")
            sql = "insert into `btrans` ("
            For Each rwData As DataRow In tbl.Rows
                sql = sql & "`" & rwData("colname").ToString.ToUpper & "`,"
            Next
            ' Mid is 1-based, so taking Length - 1 characters drops the trailing comma left by the
            ' loop.
            sql = Mid(sql, 1, sql.Length - 1) & ") values "

            valueList = "("
            For Each rwData As DataRow In tbl.Rows
                Select Case rwData("colname").ToString.ToUpper
                    ' The id is a minus sign followed by lastNumber padded to 15 digits; for
                    ' example, lastNumber 42 gives "-000000000000042".
                    Case "TRNASID"
                        defaultValue = "-" & lastNumber.ToString("000000000000000")
                        valueList = valueList & GetValueToSave(rwData("colname"), defaultValue, tbl) & ","
                    Case "BILLTRANSID"
                        ' The -1 here is what the delete above and the GetMaxNo filter look for,
                        ' so all three must stay in step.
                        valueList = valueList & GetValueToSave(rwData("colname"), -1, tbl) & ","
                    Case "SRNO"
                        valueList = valueList & GetValueToSave(rwData("colname"), lastNumber, tbl) & ","
                    Case "DESC1"
                        valueList = valueList & GetValueToSave(rwData("colname"), DESC1, tbl) & ","
                    Case "PER"
                        valueList = valueList & GetValueToSave(rwData("colname"), PER, tbl) & ","
                    Case "PCS"
                        valueList = valueList & GetValueToSave(rwData("colname"), PCS, tbl) & ","
                    ' Both piece columns receive the same PCS value, and the quantity pair below
                    ' likewise both receive QTY.
                    Case "PPCS"
                        valueList = valueList & GetValueToSave(rwData("colname"), PCS, tbl) & ","
                    Case "QTY"
                        valueList = valueList & GetValueToSave(rwData("colname"), QTY, tbl) & ","
                    Case "PQTY"
                        valueList = valueList & GetValueToSave(rwData("colname"), QTY, tbl) & ","
                    Case "RATE"
                        valueList = valueList & GetValueToSave(rwData("colname"), RATE, tbl) & ","
                    Case "AMOUNT"
                        ' The comparison is case-insensitive. For example, PER "pcs" with PCS 10
                        ' and RATE 2.5 gives 25, while PER "KG" with QTY 3.5 and RATE 100 gives
                        ' 350. A Nothing PER throws here, which the Catch turns into False.
                        Select Case PER.ToUpper
                            Case "P", "PCS"
                                Amount = PCS * RATE
                            Case Else
                                Amount = QTY * RATE
                        End Select

                        valueList = valueList & GetValueToSave(rwData("colname"), Amount, tbl) & ","
                    Case "COMPANYID"
                        valueList = valueList & GetValueToSave(rwData("colname"), COMPANYID, tbl) & ","
                    Case "ITCODE"
                        valueList = valueList & GetValueToSave(rwData("colname"), ITCODE, tbl) & ","
                    Case "ITEMCODE"
                        valueList = valueList & GetValueToSave(rwData("colname"), ITEMCODE, tbl) & ","
                    Case "MENU_TYPE"
                        valueList = valueList & GetValueToSave(rwData("colname"), MENU_TYPE, tbl) & ","
                    Case "BILLDT"
                        valueList = valueList & GetValueToSave(rwData("colname"), BILLDT, tbl) & ","
                    Case Else
                        ' Any column not named above takes whatever GetDefaultColumnValue gives
                        ' for it from the schema table.
                        valueList = valueList & GetDefaultColumnValue(rwData("colname").ToString, tbl) & ","
                End Select
            Next
            ' Drops the trailing comma after the last value.
            valueList = Mid(valueList, 1, valueList.Length - 1)
            valueList &= ")," & vbCr
            ' Cutting the last two characters removes the comma and carriage return just appended,
            ' so "(a,b" becomes "(a,b)" followed by a semicolon.
            valueList = Mid(valueList, 1, valueList.Length - 2) & ";"
            strQuery = sql & vbCr & valueList

            'Here We Are Going To Save All The Entries To The Database In One Transaction.
            willReturn = _Services.ExecuteQuery(strQuery, True, mysqlConn)
            ' Lets the UI process pending messages before the cursor is reset.
            Application.DoEvents()
        Catch ex As Exception
            willReturn = False
            XtraMessageBox.Show("[DataSaver - SaveProductOpening]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Disposes the schema table on every path, including after Exit Try or an exception.
            tbl.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return willReturn
    End Function

    ''' <summary>
    ''' Returns the group's trnasid. This is the existing id when IsEntryExist finds the name, the
    ''' new id from GetMaxNo after a successful insert, and 0 on any failure. The lookup passes
    ''' GroupName unchanged while the stored name is trimmed and upper-cased.
    ''' </summary>
    Public Function SaveProductGroup(ByVal GroupName As String, ByVal mySqlConn As MySqlConnection) As Integer
        Dim willReturn As Integer = 0
        Dim strSQL As String = ""

        Try
            'TRNASID,GPNAME

            willReturn = _commonfnc.IsEntryExist("subitemgrp", "trnasid", "gpname", GroupName, mySqlConn, "")
            ' The IsEntryExist result is treated as the found id, and only a positive value counts
            ' as found.
            If willReturn > 0 Then
                'It Already Exist So Do Nothing
            Else
                willReturn = _Services.GetMaxNo("subitemgrp", "trnasid", "", mySqlConn)

                ' EscapeString guards quotes inside the name, while the numeric id is concatenated
                ' directly.
                strSQL = "insert into subitemgrp (trnasid,gpname) values (" & willReturn & ",'" & MySqlHelper.EscapeString(GroupName.Trim.ToUpper) & "'); commit;"
                If _Services.ExecuteQuery(strSQL, True, mySqlConn) Then
                Else
                    ' A failed insert returns 0 even though a new id was already taken from
                    ' GetMaxNo.
                    willReturn = 0
                End If
            End If
        Catch ex As Exception
            willReturn = 0
            XtraMessageBox.Show("[DataSaver - SaveProductGroup]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return willReturn
    End Function


    ''' <summary>
    ''' Inserts a new transporter row under a fresh id with no check for an existing name, and
    ''' returns the ExecuteQuery result.
    ''' </summary>
    Public Function SaveTransporterMaster(ByVal TRNSNAME As Object, ByVal TRNSPHONE As Object, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim willReturn As Boolean = False
        Dim strQuery As String = ""
        Dim sql As String = ""
        Dim tbl As New DataTable
        Dim valueList As String = ""

        Dim TransId As Integer = 0

        Try
            'trnasid,trnsname,trnsphone
            tbl = _Services.GetSchema("transportermaster", mysqlconn.Database, mysqlconn).Tables(0)
            strQuery = ""
            valueList = ""

            TransId = _Services.GetMaxNo("transportermaster", "TRNASID", "", mysqlconn)

            sql = "insert into `transportermaster` ("
            For Each rwData As DataRow In tbl.Rows
                sql = sql & "`" & rwData("colname").ToString.ToLower & "`,"
            Next
            ' Here "values (" already opens the single row, so the value list is closed below with
            ' ")" plus a commit.
            sql = Mid(sql, 1, sql.Length - 1) & ") values ("

            For Each rwData As DataRow In tbl.Rows
                Select Case rwData("colname").ToString.ToUpper
                    Case "TRNASID"
                        valueList = valueList & GetValueToSave(rwData("colname"), TransId, tbl) & ","
                    Case "TRNSNAME"
                        valueList = valueList & GetValueToSave(rwData("colname"), TRNSNAME, tbl) & ","
                    Case "TRNSPHONE"
                        valueList = valueList & GetValueToSave(rwData("colname"), TRNSPHONE, tbl) & ","
                    Case Else
                        valueList = valueList & GetDefaultColumnValue(rwData("colname").ToString, tbl) & ","
                End Select
            Next

            ' Drops the trailing comma, then closes the row and appends the commit statement.
            valueList = Mid(valueList, 1, valueList.Length - 1) & "); commit;"
            strQuery = sql & vbCr & valueList
            '------------------------------------------------------------
            willReturn = _Services.ExecuteQuery(strQuery, True, mysqlconn)
        Catch ex As Exception
            willReturn = False
            XtraMessageBox.Show("[DataSaver : SaveTransporterMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tbl.Dispose()
        End Try

        Return willReturn
    End Function


    ''' <summary>
    ''' Returns a transporter id. If a row with this name exists, its id is returned with no insert;
    ''' otherwise a new row is written under a GetMaxNo id. The result is 0 when the insert or
    ''' anything else fails.
    ''' </summary>
    Public Function SaveTransporterMaster(ByVal TRNSNAME As Object, ByVal TRNSPHONE As Object, ByVal mysqlconn As MySqlConnection, ByVal TCODE As Object) As Integer
        Dim willReturn As Integer = 0
        Dim strQuery As String = ""
        Dim sql As String = ""
        Dim tbl As New DataTable
        Dim valueList As String = ""

        ' Declared without a type, so IsExists is an Object and can hold Nothing when no match is
        ' found.
        Dim IsExists
        Try
            'trnasid,trnsname,trnsphone
            tbl = _Services.GetSchema("transportermaster", mysqlconn.Database, mysqlconn).Tables(0)
            strQuery = ""
            valueList = ""

            IsExists = _commonfnc.IsEntryExist("transportermaster", "TrnasID", "TrnsName", TRNSNAME, mysqlconn, "")
            ' Any non-Nothing lookup result counts as a match here, unlike the positive-value test
            ' in SaveProductGroup.
            If IsNothing(IsExists) = False Then
                willReturn = CType(IsExists, Integer)
                ' Leaves with the existing id, and Finally still disposes the schema table.
                Exit Try
            End If

            willReturn = CType(_Services.GetMaxNo("transportermaster", "TrnasID", "", mysqlconn), Integer)

            sql = "insert into `transportermaster` ("
            For Each rwData As DataRow In tbl.Rows
                sql = sql & "`" & rwData("colname").ToString.ToLower & "`,"
            Next
            sql = Mid(sql, 1, sql.Length - 1) & ") values ("

            For Each rwData As DataRow In tbl.Rows
                Select Case rwData("colname").ToString.ToUpper
                    Case "TRNASID"
                        ' willReturn serves as both the new key written here and the value
                        ' returned to the caller.
                        valueList = valueList & GetValueToSave(rwData("colname"), willReturn, tbl) & ","
                    Case "TRNSNAME"
                        valueList = valueList & GetValueToSave(rwData("colname"), TRNSNAME, tbl) & ","
                    Case "TRNSPHONE"
                        valueList = valueList & GetValueToSave(rwData("colname"), TRNSPHONE, tbl) & ","
                    Case "TCODE"
                        valueList = valueList & GetValueToSave(rwData("colname"), TCODE, tbl) & ","
                    Case Else
                        valueList = valueList & GetDefaultColumnValue(rwData("colname").ToString, tbl) & ","
                End Select
            Next

            valueList = Mid(valueList, 1, valueList.Length - 1) & "); commit;"
            strQuery = sql & vbCr & valueList
            '------------------------------------------------------------
            If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then
                ' The id taken for the new row is discarded when the insert fails, so callers see
                ' 0.
                willReturn = 0
            End If
        Catch ex As Exception
            willReturn = 0
            XtraMessageBox.Show("[DataSaver : SaveTransporterMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tbl.Dispose()
        End Try

        Return willReturn
    End Function


    ''' <summary>
    ''' Inserts one haste description under a new id from GetMaxNo, with no duplicate check, and
    ''' returns whether the insert query succeeded.
    ''' </summary>
    Public Function SaveHasteMaster(ByVal HASTEDESC As Object, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim willReturn As Boolean = False
        Dim strQuery As String = ""
        Dim sql As String = ""
        Dim tbl As New DataTable
        Dim valueList As String = ""

        Dim TransId As Integer = 0

        Try
            'trnasid,hastedesc
            tbl = _Services.GetSchema("hastemaster", mysqlconn.Database, mysqlconn).Tables(0)
            strQuery = ""
            valueList = ""

            ' The GetMaxNo result is converted to Integer before it is used as the key.
            TransId = CType(_Services.GetMaxNo("hastemaster", "TRNASID", "", mysqlconn), Integer)

            sql = "insert into `hastemaster` ("
            For Each rwData As DataRow In tbl.Rows
                sql = sql & "`" & rwData("colname").ToString.ToLower & "`,"
            Next
            sql = Mid(sql, 1, sql.Length - 1) & ") values ("

            For Each rwData As DataRow In tbl.Rows
                Select Case rwData("colname").ToString.ToUpper
                    Case "TRNASID"
                        valueList = valueList & GetValueToSave(rwData("colname"), TransId, tbl) & ","
                    Case "HASTEDESC"
                        valueList = valueList & GetValueToSave(rwData("colname"), HASTEDESC, tbl) & ","
                    Case Else
                        valueList = valueList & GetDefaultColumnValue(rwData("colname").ToString, tbl) & ","
                End Select
            Next

            valueList = Mid(valueList, 1, valueList.Length - 1) & "); commit;"
            strQuery = sql & vbCr & valueList
            '------------------------------------------------------------
            willReturn = _Services.ExecuteQuery(strQuery, True, mysqlconn)
        Catch ex As Exception
            willReturn = False
            XtraMessageBox.Show("[DataSaver : SaveHasteMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tbl.Dispose()
        End Try

        Return willReturn
    End Function

    ''' <summary>
    ''' A TRNASID of 0 creates a new item under a GetMaxNo id. Any other value replaces that item by
    ''' deleting its row and inserting a fresh one with the same id. Returns the id used, or 0 when
    ''' the insert or anything else fails.
    ''' </summary>
    Public Function SaveItemMaster(ByVal TRNASID As Integer, ByVal ITEMNAME As String, ByVal ITCODE As String, ByVal HSNCODE As String, ByVal ITEMSALERATE As Double, ByVal GST_SGR As Integer, _
                                   ByVal mysqlconn As MySqlConnection) As Integer
        Dim willReturn As Integer = 0
        Dim strQuery As String = ""
        Dim sql As String = ""
        Dim tbl As New DataTable
        Dim valueList As String = ""

        Try
            'trnasid,itemname,itcode,hsncode,itemsalerate,gst_sgr
            tbl = _Services.GetSchema("itemmaster", mysqlconn.Database, mysqlconn).Tables(0)
            strQuery = ""
            valueList = ""

            If TRNASID = 0 Then
                TRNASID = _Services.GetMaxNo("itemmaster", "TRNASID", "", mysqlconn)
            Else
                'First Delete The Records
                strQuery = "delete from itemmaster where (trnasid=" & TRNASID & "); commit;"
                ' The delete result is ignored, and the delete and the insert run as separate
                ' queries. So if the insert fails after the delete succeeds, no row remains for
                ' that id.
                _Services.ExecuteQuery(strQuery, True, mysqlconn)
            End If

            ' Set before the insert, so a failed insert below must reset it to 0.
            willReturn = TRNASID
            ' Cleared so the delete text is not mixed into the insert query built next.
            strQuery = ""

            sql = "insert into `itemmaster` ("
            For Each rwData As DataRow In tbl.Rows
                sql = sql & "`" & rwData("colname").ToString.ToLower & "`,"
            Next
            sql = Mid(sql, 1, sql.Length - 1) & ") values ("

            For Each rwData As DataRow In tbl.Rows
                Select Case rwData("colname").ToString.ToUpper
                    Case "TRNASID"
                        valueList = valueList & GetValueToSave(rwData("colname"), TRNASID, tbl) & ","
                    Case "ITEMNAME"
                        valueList = valueList & GetValueToSave(rwData("colname"), ITEMNAME, tbl) & ","
                    Case "ITCODE"
                        valueList = valueList & GetValueToSave(rwData("colname"), ITCODE, tbl) & ","
                    Case "HSNCODE"
                        valueList = valueList & GetValueToSave(rwData("colname"), HSNCODE, tbl) & ","
                    Case "ITEMSALERATE"
                        valueList = valueList & GetValueToSave(rwData("colname"), ITEMSALERATE, tbl) & ","
                    Case "GST_SGR"
                        valueList = valueList & GetValueToSave(rwData("colname"), GST_SGR, tbl) & ","
                    Case Else
                        valueList = valueList & GetDefaultColumnValue(rwData("colname").ToString, tbl) & ","
                End Select
            Next

            ' Drops the trailing comma, closes the row and appends the commit statement.
            valueList = Mid(valueList, 1, valueList.Length - 1) & "); commit;"
            strQuery = sql & vbCr & valueList
            '------------------------------------------------------------
            If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then
                willReturn = 0
            End If
        Catch ex As Exception
            willReturn = 0
            XtraMessageBox.Show("[DataSaver : SaveItemMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tbl.Dispose()
        End Try

        Return willReturn
    End Function

    ''' <summary>
    ''' Splits subitemstring into "design,pcs" pairs separated by semicolons, and writes one
    ''' item_sub_entry row per pair. The piece count goes into ppcs for purchases or spcs otherwise.
    ''' For example, "RED,5;BLUE,3;" yields two rows, and the empty piece after the final semicolon
    ''' is skipped.
    ''' </summary>
    Public Function SaveItemSubDesignEntry(ByVal billid As Integer, ByVal subitemstring As String, ByVal ispurchase As Boolean, ByVal itemcode As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim willReturn As Boolean = False
        Dim strvalue() As String
        Dim strvalue1() As String
        Dim strDesign As String = ""
        Dim designPcs As Integer = 0
        Dim sql As String = ""
        Dim trnasid As Integer = 0

        Try

            strvalue = subitemstring.Split(";")

            For i As Integer = 0 To strvalue.Length - 1
                If strvalue(i).Trim.Length > 0 Then
                    ' A pair without a comma makes strvalue1(1) out of range, and a non-numeric
                    ' count fails the Integer conversion. Either one lands in the Catch with
                    ' False, leaving rows already inserted for earlier pairs in place.
                    strvalue1 = strvalue(i).Split(",")
                    ' The design text is stored untrimmed; only the quotes in it are escaped.
                    strDesign = strvalue1(0)
                    designPcs = CType(strvalue1(1), Integer)

                    ' Each pair gets its own key from GetMaxNo just before its insert, so the
                    ' inserts must run one at a time in this order.
                    trnasid = _commonfnc.GetMaxNo("item_sub_entry", "trnasid", mysqlconn, "")

                    If ispurchase = True Then
                        sql = "insert into item_sub_entry (trnasid,billtransid,itemcode,design,ppcs) values (" & trnasid & "," & billid & "," & itemcode & ",'" & MySqlHelper.EscapeString(strDesign) & "'," & designPcs & "); commit;"
                        ' The ExecuteQry result is not checked here or in the sales branch below.
                        _commonfnc.ExecuteQry(sql, mysqlconn)
                    Else
                        sql = "insert into item_sub_entry (trnasid,billtransid,itemcode,design,spcs) values (" & trnasid & "," & billid & "," & itemcode & ",'" & MySqlHelper.EscapeString(strDesign) & "'," & designPcs & "); commit;"
                        _commonfnc.ExecuteQry(sql, mysqlconn)
                    End If
                End If
            Next
            ' Reached once every pair has been handled, whatever the individual ExecuteQry calls
            ' returned.
            willReturn = True

        Catch ex As Exception
            willReturn = False
            XtraMessageBox.Show("[DataSaver : SaveItemSubDesignEntry]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            strvalue = Nothing
            strvalue1 = Nothing
        End Try

        Return willReturn
    End Function


End Class
