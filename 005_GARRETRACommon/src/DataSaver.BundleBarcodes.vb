' Saves per-bill barcode label rows, plus single rows for states, Unicode text and schedules, into
' MySQL. SaveBundleBarcodes wipes the barcodes table through DeleteSavedBarcodes. It then reads
' the bill's lines and writes one barcodes row per bundle. SaveStateMaster, SaveUnicodeText and
' SaveSchedule each build an INSERT from the target table's schema rows. They fill known columns
' through GetValueToSave and every other column through GetDefaultColumnValue, so the column list
' and the value list stay in the same order. Errors are reported in a message box and turned into
' a False or empty return rather than rethrown.
Imports MySql.Data.MySqlClient
Imports GARRETRA.StockUpdator
Imports RaldaDor
Imports GARRETRA.Core
Imports GARRETRA.Utils
Imports GARRETRA.Interface2
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    Public Function SaveBundleBarcodes(billid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim status As Boolean = False
        Dim qry As String = ""
        Dim dtbMaster As New DataTable
        Dim parentid As Integer = 0
        Try
            ' Passing True empties the whole barcodes table, not only this bill's rows, so after a
            ' save the table holds just this bill's labels. A failed delete only shows a message
            ' and does not stop the inserts below.
            DeleteSavedBarcodes(billid, mysqlconn, True)
            ' The left joins mean a bill with no btrans lines still yields one row, whose bundle
            ' is DBNull. CInt then throws, and the method returns False through the Catch.
            qry = "select billmaster.trnasid as billtransid,billmaster.coid as companyid,accountmaster.acname as party,btrans.desc1," &
                  "btrans.pack,itemmaster.itemsalerate as sale_rate,itemmaster.itcode as barcode," &
                  "itemmaster.trnasid as ubar,itemmaster.trnasid as itemid,billmaster.bill as bilno," &
                  "billmaster.billdate as billdt,btrans.pack,btrans.bundle,0 as bcode " &
                  "from billmaster " &
                  "left join btrans on (btrans.billtransid=billmaster.trnasid) " &
                  "left join itemmaster on (itemmaster.trnasid=btrans.itemcode) " &
                  "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " &
                  "where (billmaster.trnasid = " & billid & ") order by btrans.srno;"

            dtbMaster = _commonfnc.GetData(qry, mysqlconn, False)
            qry = "insert into barcodes (trnasid,billtransid,companyid,party,desc1,sale_rate,barcode,ubar,itemid,bilno,billdt,bcode) " &
                  "values (@trnasid,@billtransid,@companyid,@party,@desc1,@sale_rate,@barcode,@ubar,@itemid,@bilno,@billdt,@bcode);"

            ' One command object is reused for every insert, and its parameters are rebuilt per
            ' row.
            Using mySqlCmd As New MySqlCommand(qry, mysqlconn)
                For Each dtrow As DataRow In dtbMaster.Rows
                    ' bundle sets how many identical label rows a line gets. For example, bundle =
                    ' 3 inserts three rows that differ only in trnasid, while bundle = 0 or less
                    ' inserts none.
                    Dim bundle_count As Integer = CInt(dtrow("bundle"))
                    For count As Integer = 1 To bundle_count
                        ' The key is fetched again before each insert rather than once per bill,
                        ' so it is read after the previous row has been written.
                        parentid = _commonfnc.GetMaxNo("barcodes", "trnasid", mysqlconn, "")
                        mySqlCmd.Parameters.AddWithValue("@trnasid", parentid)
                        mySqlCmd.Parameters.AddWithValue("@billtransid", dtrow("billtransid"))
                        mySqlCmd.Parameters.AddWithValue("@companyid", dtrow("companyid"))
                        mySqlCmd.Parameters.AddWithValue("@party", dtrow("party"))
                        mySqlCmd.Parameters.AddWithValue("@desc1", dtrow("desc1"))
                        mySqlCmd.Parameters.AddWithValue("@sale_rate", dtrow("sale_rate"))
                        mySqlCmd.Parameters.AddWithValue("@barcode", dtrow("barcode"))
                        mySqlCmd.Parameters.AddWithValue("@ubar", dtrow("ubar"))
                        mySqlCmd.Parameters.AddWithValue("@itemid", dtrow("itemid"))
                        mySqlCmd.Parameters.AddWithValue("@bilno", dtrow("bilno"))
                        mySqlCmd.Parameters.AddWithValue("@billdt", dtrow("billdt"))
                        ' bcode is filled from the line's pack value, not from the constant 0
                        ' bcode column the query also returns.
                        mySqlCmd.Parameters.AddWithValue("@bcode", dtrow("pack"))
                        mySqlCmd.ExecuteNonQuery()
                        ' Clearing is required because AddWithValue appends. Without it the next
                        ' iteration would add a second @trnasid and the command would fail.
                        mySqlCmd.Parameters.Clear()
                    Next
                Next
                ' This is reached only when every line has been inserted without an exception.
                status = True
            End Using
        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[DataSaver : SaveBundleBarcodes]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(dtbMaster) = False Then dtbMaster.Dispose()
        End Try
        Return status
    End Function

    ''' <summary>
    ''' When cleandata is False, only rows whose billtransid equals billid are removed. When it is
    ''' True, every barcodes row is removed. Errors are shown but not returned, so callers cannot
    ''' tell whether the delete succeeded.
    ''' </summary>
    Public Sub DeleteSavedBarcodes(billid As Integer, ByVal conn As MySqlConnection, Optional cleandata As Boolean = False)
        Dim qrystr As String = ""
        Try
            If Not cleandata Then
                qrystr = "delete from barcodes where (billtransid=" & billid & "); commit;"
            Else
                qrystr = "delete from barcodes; commit;"
            End If
            _commonfnc.ExecuteQry(qrystr, conn)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : DeleteSavedBarcodes]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Formats value as a SQL literal. The style is chosen from the first three letters of the
    ''' column's type in the barcodes table, looked up regardless of which table parantTble
    ''' describes. For example, tinyint gives TIN and the value is used unquoted. datetime gives DAT
    ''' and the value is re-rendered as quoted yyyy/MM/dd. decimal gives DEC, bigint gives BIG and
    ''' varchar gives VAR, and all of these fall to the quoted, escaped branch. If the column is not
    ''' in parantTble, or the date fails to parse, the result is an empty string.
    ''' </summary>
    Private Function CheckColumnValue(parantTble As DataTable, colName As String, value As String, mysqlConn As MySqlConnection) As String
        Dim returnValue As String = ""
        Try
            If parantTble.Columns.Contains(colName) Then
                Dim datatype As String = Mid(_Services.GetColumnDatatype("barcodes", colName, mysqlConn).ToUpper, 1, 3)
                Select Case datatype
                    Case "INT", "DOU", "TIN"
                        returnValue = value
                    Case "DAT"
                        returnValue = "'" & Date.Parse(value).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        returnValue = "'" & MySqlHelper.EscapeString(If(value, "")) & "'"
                End Select

            End If
        Catch ex As Exception
            returnValue = ""
            XtraMessageBox.Show("[DataSaver : CheckColumnValue]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Matches the name case-insensitively and ignores surrounding spaces on both sides. It stops
    ''' at the first hit and returns False when no column matches.
    ''' </summary>
    Private Function SearchColumns(fldName As String, FlxGrid As C1FlexGrid) As Boolean
        Dim status As Boolean = False
        For col As Integer = 0 To FlxGrid.Cols.Count - 1
            If FlxGrid.Cols(col).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                status = True
                Exit For
            End If
        Next
        Return status
    End Function
    Private Function GetAccountCode(partyid As Integer, mySqlConn As MySqlConnection) As String
        Dim accountcode As String = ""
        Dim qry As String = ""
        Dim dtbMaster As New DataTable
        Try
            qry = "select accode from accountmaster where (TrnasID=" & partyid & ");"
            dtbMaster = _Services.ExecuteQuery(qry, mySqlConn).Tables(0)
            ' A DBNull accode cannot be converted to String. It throws into the Catch, so the
            ' method then returns an empty string, as it does when no row matches.
            If dtbMaster.Rows.Count > 0 Then accountcode = dtbMaster.Rows(0).Item("accode")
        Catch ex As Exception
            accountcode = ""
            XtraMessageBox.Show("[DataSaver : GetAccountCode]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtbMaster.Dispose()
        End Try
        ' Callers get the code trimmed and upper-cased, for example " ab12 " becomes "AB12".
        Return accountcode.Trim.ToUpper
    End Function

    Private Function GetPurchaseParty(billid As Integer, mySqlConn As MySqlConnection) As String
        Dim PARTY As String = ""
        Dim qry As String = ""
        Dim dtbMaster As New DataTable
        Try
            ' ifnull turns a bill without a matching account into a single space. The result is
            ' therefore " " in that case, while it is "" only when the bill itself is not found or
            ' the query fails. The value is not trimmed.
            qry = "select ifnull(accountmaster.AcName,space(1)) as PARTY from billmaster left join accountmaster on (billmaster.AcTrnasID=accountmaster.TrnasID) where (billmaster.TrnasID=" & billid & ");"
            dtbMaster = _commonfnc.GetData(qry, mySqlConn, False)
            If dtbMaster.Rows.Count > 0 Then PARTY = dtbMaster.Rows(0).Item("PARTY")
        Catch ex As Exception
            PARTY = ""
            XtraMessageBox.Show("[DataSaver : GetPurchaseParty]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return PARTY
    End Function

    Public Function SaveStateMaster(ByVal STATE As Object, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim status As Boolean = False
        Dim qry As String = ""
        Dim dtbState As New DataTable
        Dim colvalues As String = ""
        Dim collist As String = ""
        Dim trnasid As Integer = 0
        Try
            ' The schema rows drive both loops below, so the Nth name in the column list always
            ' pairs with the Nth value.
            dtbState = _Services.GetSchema("statemaster", mysqlconn.Database, mysqlconn).Tables(0)
            qry = ""
            colvalues = ""
            trnasid = _Services.GetMaxNo("statemaster", "TRNASID", "", mysqlconn)
            collist = "insert into `statemaster` ("
            For Each dtrw As DataRow In dtbState.Rows
                collist &= "`" & dtrw("colname").ToString.ToLower & "`,"
            Next
            ' Mid drops the trailing comma left by the loop before the values part is opened. For
            ' columns trnasid and stname this gives insert into `statemaster` (`trnasid`,`stname`)
            ' values (.
            collist = Mid(collist, 1, collist.Length - 1) & ") values ("
            For Each dtrw As DataRow In dtbState.Rows
                Select Case dtrw("colname").ToString.ToUpper
                    Case "TRNASID"
                        colvalues &= GetValueToSave(dtrw("colname"), trnasid, dtbState) & ","
                    Case "STNAME"
                        ' A DBNull state is stored as an empty name instead of being passed on to
                        ' GetValueToSave.
                        If IsDBNull(STATE) Then STATE = ""
                        colvalues &= GetValueToSave(dtrw("colname"), STATE, dtbState) & ","
                    Case Else
                        colvalues &= GetDefaultColumnValue(dtrw("colname").ToString, dtbState) & ","
                End Select
            Next
            ' The same trailing-comma trim is applied, and the statement ends with an explicit
            ' commit in the same batch.
            colvalues = Mid(colvalues, 1, colvalues.Length - 1) & "); commit;"
            qry = collist & vbCr & colvalues
            status = _Services.ExecuteQuery(qry, True, mysqlconn)
        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[DataSaver : SaveStateMaster]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtbState.Dispose()
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Opens a private connection from the given connection string so that it can add character
    ''' set=utf8. That lets non-ASCII TXT survive the round trip. This connection is owned here and
    ''' closed in Finally.
    ''' </summary>
    Public Function SaveUnicodeText(ByVal ETYPR As String, ID As Integer, TXT As String, mysqlConnString As String) As Boolean
        Dim status As Boolean = False
        Dim qry As String = ""
        Dim dtbMaster As New DataTable
        Dim colvalues As String = ""
        Dim collist As String = ""
        Dim utlConnstr As String = mysqlConnString & ";character set=utf8;"
        Dim mysqlcon As New MySqlConnection(utlConnstr)
        Dim trnasid As Integer = 0
        Try
            mysqlcon.Open()
            dtbMaster = _Services.GetSchema("unicodetxt", mysqlcon.Database, mysqlcon).Tables(0)
            ' Any existing row for the same ETYPR and ID pair is removed first, so a save replaces
            ' the text rather than adding a second copy. A Nothing ETYPR is treated as an empty
            ' string.
            qry = "delete from unicodetxt where (ETYPR='" & MySqlHelper.EscapeString(If(ETYPR, "")) & "') and (ID=" & ID & "); commit;"

            ' The insert runs only if the delete reports success. Otherwise the method returns
            ' False without writing anything.
            If _Services.ExecuteQuery(qry, True, mysqlcon) Then
                qry = ""
                colvalues = ""
                trnasid = _Services.GetMaxNo("unicodetxt", "TRNASID", "", mysqlcon)
                collist = "insert into `unicodetxt` ("
                For Each dtrw As DataRow In dtbMaster.Rows
                    collist &= "`" & dtrw("colname").ToString.ToLower & "`,"
                Next
                collist = Mid(collist, 1, collist.Length - 1) & ") values ("
                For Each dtrw As DataRow In dtbMaster.Rows
                    Select Case dtrw("colname").ToString.ToUpper
                        Case "TRNASID"
                            colvalues &= GetValueToSave(dtrw("colname"), trnasid, dtbMaster) & ","
                        Case "ETYPR"
                            colvalues &= GetValueToSave(dtrw("colname"), ETYPR, dtbMaster) & ","
                        Case "ID"
                            colvalues &= GetValueToSave(dtrw("colname"), ID, dtbMaster) & ","
                        Case "TXT"
                            colvalues &= GetValueToSave(dtrw("colname"), TXT, dtbMaster) & ","
                        Case Else
                            colvalues &= GetDefaultColumnValue(dtrw("colname").ToString, dtbMaster) & ","
                    End Select
                Next
                colvalues = Mid(colvalues, 1, colvalues.Length - 1) & "); commit;"
                qry = collist & vbCr & colvalues
                status = _Services.ExecuteQuery(qry, True, mysqlcon)
            End If

        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[DataSaver : SaveUnicodeText]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtbMaster.Dispose()
            If IsNothing(mysqlcon) = False Then
                If mysqlcon.State <> ConnectionState.Closed Then mysqlcon.Close()
            End If
        End Try
        Return status
    End Function
    Public Function SaveSchedule(TRNASID As Integer, SDATE As String, STEXT As String, SDAY As Integer, EDATE As String, ByVal mysqlConn As MySqlConnection) As Boolean
        Dim status As Boolean = False
        Dim qry As String = ""
        Dim dtbSchedule As New DataTable
        Dim colvalues As String = ""
        Dim collist As String = ""
        Try
            dtbSchedule = _Services.GetSchema("schedule", mysqlConn.Database, mysqlConn).Tables(0)
            ' A TRNASID of 0 means a new schedule and gets a fresh key. Any other value is treated
            ' as an edit: the old row is deleted and then reinserted under the same key.
            If TRNASID = 0 Then
                TRNASID = _Services.GetMaxNo("schedule", "trnasid", "", mysqlConn)
            Else
                qry = "delete from schedule where (trnasid=" & TRNASID & "); commit;"
                ' The delete's result is not checked, so the insert is attempted even if the
                ' delete failed.
                _Services.ExecuteQuery(qry, True, mysqlConn)
            End If
            qry = ""
            colvalues = ""
            collist = "insert into `schedule` ("
            For Each dtrw As DataRow In dtbSchedule.Rows
                collist &= "`" & dtrw("colname").ToString.ToLower & "`,"
            Next
            collist = Mid(collist, 1, collist.Length - 1) & ") values ("
            For Each dtrw As DataRow In dtbSchedule.Rows
                Select Case dtrw("colname").ToString.ToUpper
                    Case "TRNASID"
                        colvalues &= GetValueToSave(dtrw("colname"), TRNASID, dtbSchedule) & ","
                    Case "SDATE"
                        ' SDATE and EDATE arrive as strings, and their formatting is left to
                        ' GetValueToSave.
                        colvalues &= GetValueToSave(dtrw("colname"), SDATE, dtbSchedule) & ","
                    Case "STEXT"
                        colvalues &= GetValueToSave(dtrw("colname"), STEXT, dtbSchedule) & ","
                    Case "SDAY"
                        colvalues &= GetValueToSave(dtrw("colname"), SDAY, dtbSchedule) & ","
                    Case "EDATE"
                        colvalues &= GetValueToSave(dtrw("colname"), EDATE, dtbSchedule) & ","
                    Case Else
                        colvalues &= GetDefaultColumnValue(dtrw("colname").ToString, dtbSchedule) & ","
                End Select
            Next
            colvalues = Mid(colvalues, 1, colvalues.Length - 1) & "); commit;"
            qry = collist & vbCr & colvalues
            status = _Services.ExecuteQuery(qry, True, mysqlConn)
        Catch ex As Exception
            status = False
            ' Unlike the other methods, this one labels the message without the class name and
            ' uses the Error icon.
            XtraMessageBox.Show("[SaveSchedule]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtbSchedule.Dispose()
        End Try
        Return status
    End Function
End Class
