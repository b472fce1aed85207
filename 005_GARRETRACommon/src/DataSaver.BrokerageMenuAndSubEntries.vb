' Saves brokerage, menu master and item sub-entry rows over a MySQL connection that the caller
' passes in. Brokerage uses one parameterised statement and picks update or insert by checking
' whether the bill already has a row. Menu master and sub-entries read the table's column list
' from _Services.GetSchema and build the insert from it, so every column gets a value: either a
' mapped argument or whatever GetDefaultColumnValue supplies. Sub-entries can first delete the
' bill's old rows inside an open transaction that is committed or rolled back only at the end.
' Each method returns True on success; on an exception it shows a warning box and returns False.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users.UsageLogs
Imports GARRETRA.Users.Manager
Imports GARRETRA.Common.Common
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Queries
Imports GARRETRA.Common.BL_Taka
Imports GARRETRA.Services
Imports System.ServiceProcess
Imports notificationDll
Imports Newtonsoft.Json

Partial Public Class DataSaver
    Inherits DtaSaverDispose

#Region "Brokerage Entry"
    ''' <summary>
    ''' Keeps one brokerage row per billid and ends the statement with its own commit. The values
    ''' are bound as parameters rather than spliced into the SQL text, so quotes in brokdate need no
    ''' escaping.
    ''' </summary>
    Public Function SaveBrokerageData(ByVal billid As Integer, brokdate As String, brokamt As Double, page As Integer, rate As Double, brokon As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim flag As Boolean = False
        Dim sql As String = ""

        Try
            ' Any non-Nothing result from IsEntryExist counts as an existing row and selects the
            ' update. Saving the same billid twice therefore overwrites the row instead of adding
            ' a second one.
            If Not IsNothing(_commonfnc.IsEntryExist("brokerage", "billid", "billid", CStr(billid), mySqlConn, "")) Then sql = "update brokerage set brok_dt=@brok_dt,brok_amt=@brok_amt,page=@page,brok_rate=@brok_rate,brok_on=@brok_on where (billid=@billid); commit;" Else sql = "insert into brokerage (billid,brok_dt,brok_amt,page,brok_rate,brok_on) values (@billid,@brok_dt,@brok_amt,@page,@brok_rate,@brok_on); commit;"

            Using comm As MySqlCommand = New MySqlCommand(sql, mySqlConn)
                ' The command reuses the connection's ConnectionTimeout as its execution timeout.
                comm.CommandTimeout = mySqlConn.ConnectionTimeout
                comm.Parameters.AddWithValue("@billid", billid)
                comm.Parameters.AddWithValue("@brok_dt", brokdate)
                comm.Parameters.AddWithValue("@brok_amt", brokamt)
                comm.Parameters.AddWithValue("@page", page)
                comm.Parameters.AddWithValue("@brok_rate", rate)
                comm.Parameters.AddWithValue("@brok_on", brokon)
                comm.ExecuteNonQuery()
            End Using

            ' Only reached when ExecuteNonQuery did not throw. The affected-row count is not
            ' checked, so an update that matched no row still returns True.
            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[DataSaver : SaveBrokerageData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return flag
    End Function
#End Region

    ''' <summary>
    ''' Always inserts one new menumaster row; there is no update path. Arguments are matched to
    ''' columns by name in the Select below, not by their position in this list.
    ''' </summary>
    Public Function SaveMenuMaster(ByVal MENUDESC As String, ByVal MENUTYPE As Integer, ByVal ACTRNASID As Integer, ByVal COMPANYID As Integer, _
                                    SHOWASMENU As String, TEMPLATEID As Integer, MENU_FOR As String, REF_ACCOUNT As Integer, TAKA_WISE As String, PARANTMENU As String, TRANS_TYPE As String, OUT_AFTER_PURCH As String, SHORTENTRY As String, DESIGNWISE As String, STKTYPES As Integer, MTYPE As Integer, EWAYGEN As String, SW_GSTR1 As String, ByVal mySqlConn As MySqlConnection) As Boolean

        Dim flag As Boolean = False
        Dim sql As String = ""
        Dim dt As DataTable = New DataTable
        Dim insertcol As String = ""
        Dim insertval As String = ""
        Dim TRNASID As Integer = 0

        Try
            ' Both loops walk the same dt.Rows in the same order, which keeps the column list and
            ' the value list aligned position by position.
            dt = _Services.GetSchema("menumaster", mySqlConn.Database, mySqlConn).Tables(0)
            sql = ""
            insertval = ""
            ' TRNASID is read once, before the insert, and is written as the new row's key.
            TRNASID = _Services.GetMaxNo("menumaster", "TRNASID", "", mySqlConn)

            insertcol = "insert into `menumaster` ("
            For Each row As DataRow In dt.Rows
                insertcol &= "`" & row("colname").ToString.ToLower() & "`,"
            Next

            ' Drops the trailing comma: "insert into `menumaster` (`a`,`b`," becomes "insert into
            ' `menumaster` (`a`,`b`", and then ") values (" is appended.
            insertcol = Strings.Mid(insertcol, 1, insertcol.Length - 1)
            insertcol &= ") values ("

            For Each dr As DataRow In dt.Rows
                ' Column names are upper-cased, so matching ignores the case used in the schema.
                Select Case dr("colname").ToString.ToUpper()
                    Case "TRNASID"
                        insertval &= GetValueToSave(dr("colname"), TRNASID, dt) & ","
                    Case "MENUDESC"
                        insertval &= GetValueToSave(dr("colname"), MENUDESC, dt) & ","
                    Case "MENUTYPE"
                        insertval &= GetValueToSave(dr("colname"), MENUTYPE, dt) & ","
                    Case "ACTRNASID"
                        insertval &= GetValueToSave(dr("colname"), ACTRNASID, dt) & ","
                    Case "COMPANYID"
                        insertval &= GetValueToSave(dr("colname"), COMPANYID, dt) & ","
                    Case "SHOWASMENU"
                        insertval &= GetValueToSave(dr("colname"), SHOWASMENU, dt) & ","
                    Case "TEMPLATEID"
                        insertval &= GetValueToSave(dr("colname"), TEMPLATEID, dt) & ","
                    Case "MENU_FOR"
                        insertval &= GetValueToSave(dr("colname"), MENU_FOR, dt) & ","
                    Case "REF_ACCOUNT"
                        insertval &= GetValueToSave(dr("colname"), REF_ACCOUNT, dt) & ","
                    Case "TAKA_WISE"
                        insertval &= GetValueToSave(dr("colname"), TAKA_WISE, dt) & ","
                    Case "PARANTMENU"
                        insertval &= GetValueToSave(dr("colname"), PARANTMENU, dt) & ","
                    Case "TRANS_TYPE"
                        insertval &= GetValueToSave(dr("colname"), TRANS_TYPE, dt) & ","
                    Case "OUT_AFTER_PURCH"
                        insertval &= GetValueToSave(dr("colname"), OUT_AFTER_PURCH, dt) & ","
                    Case "SHORTENTRY"
                        insertval &= GetValueToSave(dr("colname"), SHORTENTRY, dt) & ","
                    Case "DESIGNWISE"
                        insertval &= GetValueToSave(dr("colname"), DESIGNWISE, dt) & ","
                    Case "STKTYPES"
                        insertval &= GetValueToSave(dr("colname"), STKTYPES, dt) & ","
                    Case "MTYPE"
                        insertval &= GetValueToSave(dr("colname"), MTYPE, dt) & ","
                    Case "EWAYGEN"
                        insertval &= GetValueToSave(dr("colname"), EWAYGEN, dt) & ","
                    Case "SW_GSTR1"
                        insertval &= GetValueToSave(dr("colname"), SW_GSTR1, dt) & ","
                    Case Else
                        ' Columns with no argument, such as new schema columns, still get a value,
                        ' so the insert stays complete when the table grows.
                        insertval &= GetDefaultColumnValue(dr("colname").ToString(), dt) & ","

                End Select
            Next

            insertval = Strings.Mid(insertval, 1, insertval.Length - 1)
            insertval &= "); commit;"

            ' The single statement ends with "commit;", so the row is committed by the same
            ' ExecuteQuery call.
            sql = insertcol & vbCr & insertval

            flag = _Services.ExecuteQuery(sql, True, mySqlConn)
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[DataSaver : SaveMenuMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs whether or not the insert succeeded.
            dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' ISUB_ENTRY holds records separated by "|", each with fields "color;color_id;pieces". For
    ''' example, "RED;4;10|BLUE;7;5" inserts two rows with SRNO 1 and 2. IsThisPurchase decides
    ''' whether the pieces go to the purchase (P) or sale (S) columns. With DELETE_INSERT set, the
    ''' bill's old rows are replaced inside one transaction.
    ''' </summary>
    Public Function SaveItemSubEntries(ByVal BILLTRANSID As Integer, ByVal ITEMCODE As Integer, ByVal ISUB_ENTRY As String, ByVal IsThisPurchase As Boolean, ByVal DELETE_INSERT As Boolean, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim flag As Boolean = False
        Dim sql As String = ""
        Dim dt As DataTable = New DataTable
        Dim insertcol As String = ""
        Dim insertval As String = ""
        Dim TRNASID As Integer = 0

        Dim sino As Integer = 0
        Dim arr(), arr1() As String
        Dim PPCS As Integer = 0
        Dim PQTY As Double = 0.0
        Dim color_id As Integer = 0
        Dim pcolor As String = ""

        Try
            If DELETE_INSERT Then
                ' Opens a transaction and deletes the bill's rows without committing, so the
                ' delete takes effect only together with the commit below.
                sql = "start transaction; delete from item_sub_entry where (billtransid=" & BILLTRANSID & ");"
                _commonfnc.ExecuteQry(sql, mySqlConn)
            End If

            ' A blank or whitespace-only ISUB_ENTRY inserts nothing and sets flag to True. With
            ' DELETE_INSERT set, the commit then makes the delete final, which clears the bill's
            ' sub-entries.
            If ISUB_ENTRY.Trim.Length > 0 Then
                arr = ISUB_ENTRY.Split("|")

                dt = _Services.GetSchema("item_sub_entry", mySqlConn.Database, mySqlConn).Tables(0)
                sql = ""
                insertval = ""
                insertcol = "insert into `item_sub_entry` ("

                For Each row As DataRow In dt.Rows
                    insertcol &= "`" & row("colname").ToString.ToLower() & "`,"
                Next

                insertcol = Strings.Mid(insertcol, 1, insertcol.Length - 1)
                insertcol &= ") values ("
                ' flag starts True and is ANDed with each insert result. ExecuteQuery sits on the
                ' left of AndAlso, so it runs for every record even after an earlier one failed,
                ' and any single failure leaves flag False.
                flag = True
                For i As Integer = 0 To arr.Length - 1
                    insertval = ""
                    sino += 1
                    ' A record with fewer than three fields throws an index error here. The Catch
                    ' then sets flag False, which triggers the rollback in Finally.
                    arr1 = arr(i).Split(";")
                    pcolor = arr1(0)
                    ' Val turns non-numeric text into 0, so "RED;x;10" gives color_id 0 and PPCS
                    ' 10 instead of throwing.
                    color_id = CInt(Val(arr1(1)))
                    PPCS = CInt(Val(arr1(2)))
                    ' Reset for every record and never read from the input, so the quantity
                    ' columns always receive 0.
                    PQTY = 0.0

                    For Each dr As DataRow In dt.Rows
                        Select Case dr("colname").ToString.ToUpper()
                            Case "TRNASID"
                                ' GetMaxNo is called again for each record, after the previous
                                ' record's insert has already run.
                                TRNASID = _Services.GetMaxNo("item_sub_entry", "TRNASID", "", mySqlConn)
                                insertval &= GetValueToSave(dr("colname"), TRNASID, dt) & ","
                            Case "BILLTRANSID"
                                insertval &= GetValueToSave(dr("colname"), BILLTRANSID, dt) & ","
                            Case "SRNO"
                                insertval &= GetValueToSave(dr("colname"), sino, dt) & ","
                            Case "ITEMCODE"
                                insertval &= GetValueToSave(dr("colname"), ITEMCODE, dt) & ","
                            Case "PPCS"
                                ' With "RED;4;10", a purchase stores PPCS=10 and SPCS=0, while a
                                ' sale stores PPCS=0 and SPCS=10. The quantity columns follow the
                                ' same split.
                                If IsThisPurchase Then
                                    insertval &= GetValueToSave(dr("colname"), PPCS, dt) & ","
                                Else
                                    insertval &= GetValueToSave(dr("colname"), 0, dt) & ","
                                End If
                            Case "PQTY"
                                If IsThisPurchase Then
                                    insertval &= GetValueToSave(dr("colname"), PQTY, dt) & ","
                                Else
                                    insertval &= GetValueToSave(dr("colname"), 0, dt) & ","
                                End If
                            Case "SPCS"
                                If IsThisPurchase Then
                                    insertval &= GetValueToSave(dr("colname"), 0, dt) & ","
                                Else
                                    insertval &= GetValueToSave(dr("colname"), PPCS, dt) & ","
                                End If
                            Case "SQTY"
                                If IsThisPurchase Then
                                    insertval &= GetValueToSave(dr("colname"), 0, dt) & ","
                                Else
                                    insertval &= GetValueToSave(dr("colname"), PQTY, dt) & ","
                                End If
                            Case "COLOR_ID"
                                insertval &= GetValueToSave(dr("colname"), color_id, dt) & ","
                            Case "COLOR"
                                insertval &= GetValueToSave(dr("colname"), pcolor, dt) & ","
                            Case Else
                                insertval &= GetDefaultColumnValue(dr("colname").ToString(), dt) & ","
                        End Select
                    Next

                    insertval = Strings.Mid(insertval, 1, insertval.Length - 1)
                    ' No commit per row; every insert stays in the open transaction until the
                    ' single commit after the loop.
                    insertval &= ");"
                    sql = insertcol & vbCr & insertval
                    flag = _Services.ExecuteQuery(sql, True, mySqlConn) AndAlso flag
                Next
            Else
                flag = True
            End If
            ' The old entries are deleted in the transaction of the new ones: both are committed together, or rolled back in Finally.
            If flag Then flag = _Services.ExecuteQuery("commit;", True, mySqlConn)

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[DataSaver : SaveItemSubEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The rollback runs only when DELETE_INSERT opened the transaction. It undoes both the
            ' delete and any inserts that did succeed.
            If DELETE_INSERT AndAlso Not flag Then _Services.ExecuteQuery("rollback;", True, mySqlConn)
            ' Erase runs even when ISUB_ENTRY was blank and the arrays were never filled.
            Erase arr
            Erase arr1
            dt.Dispose()
        End Try

        Return flag
    End Function
End Class
