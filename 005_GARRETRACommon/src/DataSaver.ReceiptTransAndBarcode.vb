' Writes two kinds of rows for the shared DataSaver class: one receipt or payment line into
' recdtrn_trans, and the barcode label rows for the lines of one bill taken from btrans or ctrans.
' Both methods read the target table's column list from the database and walk it twice, once for
' the column names and once for the values, so each value lines up with its column.
' SaveReceiptPaymentTrans fills values through GetValueToSave and GetDefaultColumnValue, as the
' other DataSaver methods do, while SaveNormalBarcode writes most values as literals itself. On an
' exception, each method shows the message in a box and returns False.
Imports GARRETRA.Options
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.Data

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Returns True only when the insert succeeds. Before inserting it deletes: with DeleteInsert
    ''' every row of recdtrn_trans, otherwise, when SLIPID is above 0, the rows of that slip; a
    ''' SLIPID of 0 or less inserts with no delete. A failing delete jumps to SkipToEnd and the
    ''' method returns False without a message.
    ''' </summary>
    Public Function SaveReceiptPaymentTrans(SLIPID As Integer,
                                            SRNO As Integer,
                                            BILLID As Integer,
                                            BILLORCHQDATE As Object,
                                            BILLORCHEQNO As Object,
                                            TYPEITEM As Object,
                                            TYPEID As Object,
                                            REMARKS As Object,
                                            SDORRATEAMT As Double,
                                            INTPERORONAMT As Double,
                                            AMOUNT As Double,
                                            BALANCE As Double,
                                            ALTRANSID As Integer,
                                            ALEXPRESSION As String,
                                            ALAMOUNT As Double,
                                            ALOUTPUT As Double,
                                            ALBEHAVIOR As String,
                                            ALKIND As String,
                                            ALACCID As Integer,
                                            mysqlconn As MySqlConnection,
                                            IsThisReceipt As Boolean,
                                            Optional DeleteInsert As Boolean = False) As Boolean

        Dim ChqSql As String = ""
        Dim dtchq As New DataTable
        Dim v As String = ""
        Dim v2 As String = ""
        Dim trnasid As String = ""
        Try

            If DeleteInsert Then
                ChqSql = "delete from recdtrn_trans; commit;"
                If _Services.ExecuteQuery(ChqSql, True, mysqlconn) = False Then GoTo SkipToEnd
            Else
                If SLIPID > 0 Then
                    ChqSql = "delete from recdtrn_trans where (SlipID=" & SLIPID & "); commit;"
                    If _Services.ExecuteQuery(ChqSql, True, mysqlconn) = False Then GoTo SkipToEnd
                End If
            End If

            ' The row key is text: SLIPID padded to 12 digits, a dot, then SRNO padded to 3. For
            ' example, SLIPID 57 and SRNO 2 give "000000000057.002".
            trnasid = Format(SLIPID, Replace(Space(12), " ", "0")) & "." & Format(SRNO, Replace(Space(3), " ", "0"))
            dtchq = _Services.GetSchema("recdtrn_trans", mysqlconn.Database, mysqlconn).Tables(0)

            ' Column names are lower-cased here while the value loop matches them upper-cased, so
            ' the Select cases match whatever case the schema uses.
            v2 = "insert into `recdtrn_trans` ("
            For Each row As DataRow In dtchq.Rows
                v2 = v2 & "`" & row.Item("colname").ToString.ToLower & "`" & ","
            Next
            v2 = Mid(v2, 1, v2.Length - 1) & ") values ("

            For Each r As DataRow In dtchq.Rows
                Select Case r.Item("colname").ToString.ToUpper
                    Case "TRNASID"
                        v = v & GetValueToSave(r.Item("colname"), trnasid, dtchq) & ","
                    Case "SLIPID"
                        v = v & GetValueToSave(r.Item("colname"), SLIPID, dtchq) & ","
                    Case "SRNO"
                        v = v & GetValueToSave(r.Item("colname"), SRNO, dtchq) & ","
                    Case "BILLID"
                        v = v & GetValueToSave(r.Item("colname"), BILLID, dtchq) & ","
                    Case "BILLORCHQDATE"
                        v = v & GetValueToSave(r.Item("colname"), BILLORCHQDATE, dtchq) & ","
                    Case "BILLORCHEQNO"
                        v = v & GetValueToSave(r.Item("colname"), BILLORCHEQNO, dtchq) & ","
                    Case "TYPEITEM"
                        v = v & GetValueToSave(r.Item("colname"), TYPEITEM, dtchq) & ","
                    Case "TYPEID"
                        v = v & GetValueToSave(r.Item("colname"), TYPEID, dtchq) & ","
                    Case "REMARKS"
                        v = v & GetValueToSave(r.Item("colname"), REMARKS, dtchq) & ","
                    Case "SDORRATEAMT"
                        v = v & GetValueToSave(r.Item("colname"), SDORRATEAMT, dtchq) & ","
                    Case "INTPERORONAMT"
                        v = v & GetValueToSave(r.Item("colname"), INTPERORONAMT, dtchq) & ","
                    ' Receipts put AMOUNT in CRAMOUNT and 0 in DRAMOUNT; payments do the reverse.
                    ' For example, AMOUNT 500 with IsThisReceipt True stores DRAMOUNT 0 and
                    ' CRAMOUNT 500.
                    Case "DRAMOUNT"
                        If IsThisReceipt = True Then
                            v = v & GetValueToSave(r.Item("colname"), 0, dtchq) & ","
                        Else
                            v = v & GetValueToSave(r.Item("colname"), AMOUNT, dtchq) & ","
                        End If
                    Case "CRAMOUNT"
                        If IsThisReceipt = True Then
                            v = v & GetValueToSave(r.Item("colname"), AMOUNT, dtchq) & ","
                        Else
                            v = v & GetValueToSave(r.Item("colname"), 0, dtchq) & ","
                        End If
                    Case "BALANCE"
                        v = v & GetValueToSave(r.Item("colname"), BALANCE, dtchq) & ","
                    Case "ALTRANSID"
                        v = v & GetValueToSave(r.Item("colname"), ALTRANSID, dtchq) & ","
                    Case "ALEXPRESSION"
                        v = v & GetValueToSave(r.Item("colname"), ALEXPRESSION, dtchq) & ","
                    Case "ALAMOUNT"
                        v = v & GetValueToSave(r.Item("colname"), ALAMOUNT, dtchq) & ","
                    Case "ALOUTPUT"
                        v = v & GetValueToSave(r.Item("colname"), ALOUTPUT, dtchq) & ","
                    Case "ALBEHAVIOR"
                        v = v & GetValueToSave(r.Item("colname"), ALBEHAVIOR, dtchq) & ","
                    Case "ALKIND"
                        v = v & GetValueToSave(r.Item("colname"), ALKIND, dtchq) & ","
                    Case "ALACCID"
                        v = v & GetValueToSave(r.Item("colname"), ALACCID, dtchq) & ","
                    ' Columns not named above still get a value from GetDefaultColumnValue, so the
                    ' column list and the value list keep the same length.
                    Case Else
                        v = v & GetDefaultColumnValue(r.Item("colname").ToString, dtchq) & ","
                End Select
            Next
            ' Drops the trailing comma and closes the single value tuple, followed by its own
            ' commit.
            v = Mid(v, 1, v.Length - 1) & "); commit;"
            ChqSql = v2 & vbCr & v
            SaveReceiptPaymentTrans = _Services.ExecuteQuery(ChqSql, True, mysqlconn)
        Catch ex As Exception
            SaveReceiptPaymentTrans = False
            XtraMessageBox.Show("[DataSaver : SaveReceiptPaymentTrans]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
' Reached both after the Try block ends and from the GoTo on a failed delete; in the latter case
' the function result was never set and stays False.
SkipToEnd:
    End Function

    ''' <summary>
    ''' Replaces the barcode rows of one bill. It reads the bill's lines from ctrans when
    ''' IsthisChallanTransaction is set, otherwise from btrans, deletes the bill's existing barcodes
    ''' and inserts one batch of identical rows per line, all inside one transaction. It returns
    ''' True when it reaches the end, and False after a rolled-back insert or an exception.
    ''' </summary>
    Public Function SaveNormalBarcode(bno As String,
                                      billid As Integer,
                                      C1FlxGrid As C1FlexGrid,
                                      partyid As Integer,
                                      CompanyID As Integer,
                                      AcYear As String,
                                      mySqlConn As MySqlConnection,
                                      CountOnPieces As Boolean,
                                      CallFromTradingModule As Boolean,
                                      Optional IsthisChallanTransaction As Boolean = False) As Boolean
        SaveNormalBarcode = False
        Dim sql As String = ""
        Dim totlabels As Integer = 0
        Dim createbarcode As Integer = 0
        Dim dt As New DataTable
        Dim qty As Double = 0
        Dim q1 As String = ""
        Dim q2 As String = ""
        Dim columns As New DataTable
        Dim field As String = ""
        Dim lstring As String = ""
        Dim udate As Date = Now.Date
        Dim acccode As String = ""
        Dim itm As String = ""
        Dim prate As Double = 0
        Dim party As String = GetPurchaseParty(billid, mySqlConn)
        Dim mrp As Double = 0
        Dim srate As Double = 0
        Dim desc As String = ""
        Dim udid As String = ""
        Dim vbito As Integer = 0
        Dim vubar As Integer = 0
        Dim bilno As String = bno
        Dim vlotno As String = ""
        Dim itmname As String = ""
        Dim bcod As String = ""
        Dim vsaleRate As Double = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The labels-per-row count is RT_BARCD_NOS unless CallFromTradingModule is set, in
            ' which case it is CO_LBLS_PER_ROW. Val turns a non-numeric setting into 0.
            Using o As New GARRETRA.Options.GetOption(CompanyID, AcYear, mySqlConn, "defaultsas")
                If CallFromTradingModule = False Then
                    totlabels = Val(o.RT_BARCD_NOS)
                Else
                    totlabels = Val(o.CO_LBLS_PER_ROW)
                End If
            End Using
            If IsthisChallanTransaction Then
                ' sale_rate comes from the item master through the left join and is 0 when the
                ' line has no matching item.
                sql = "select ctrans.*,ifnull(itemmaster.itemsalerate, 0) as sale_rate from ctrans left join itemmaster on (itemmaster.trnasid=ctrans.itemcode) where (ctrans.billtransid = " & billid & ") order by ctrans.trnasid;"
            Else
                sql = "select btrans.*,ifnull(itemmaster.itemsalerate, 0) as sale_rate from btrans left join itemmaster on (itemmaster.trnasid=btrans.itemcode) where (btrans.billtransid = " & billid & ") order by btrans.trnasid;"
            End If
            Using da As New MySqlDataAdapter(sql, mySqlConn)
                da.Fill(dt)
            End Using
            ' The barcode column names come from the "field" column of SHOW COLUMNS, in table
            ' order; they drive both the insert's column list and each value tuple.
            Using da1 As New MySqlDataAdapter("show columns from barcodes;", mySqlConn)
                da1.Fill(columns)
            End Using
            acccode = GetAccountCode(partyid, mySqlConn)
            ' The transaction opened here covers the delete and every insert below; it is
            ' committed once after the last line, or rolled back when an insert fails or an
            ' exception is raised.
            sql = "start transaction; delete from barcodes where (billtransid=" & billid & ");"
            If _Services.ExecuteQuery(sql, True, mySqlConn) Then
                For Each rw1 As DataRow In dt.Rows
                    ' The label code joins the line's SRNO and QTY with a dot; SRNO 3 and QTY 12.5
                    ' give "3.12.5".
                    bcod = rw1.Item("SRNO") & "." & rw1.Item("QTY")
                    ' When SearchColumns finds "OK" for the grid, lines whose OK value is 0 get no
                    ' barcodes.
                    If SearchColumns("OK", C1FlxGrid) Then
                        If rw1.Item("OK") = 0 Then Continue For
                    End If
                    ' Only PER "P" counts pieces here, and a piece count of 0 becomes 1; any other
                    ' PER, including "PCS", uses QTY.
                    If rw1.Item("per").ToString.ToUpper = "P" Then
                        qty = Val(rw1.Item("PCS"))
                        If qty = 0 Then qty = 1
                    Else
                        qty = Val(rw1.Item("QTY"))
                    End If
                    lstring = _commonfnc.GetRateSymbolString(Val(rw1.Item("RATE")), mySqlConn)
                    udate = Date.Parse(rw1.Item("BILLDT"))
                    itm = rw1.Item("ITCODE")
                    srate = rw1.Item("SRATE")
                    prate = rw1.Item("RATE")
                    mrp = rw1.Item("MRP")
                    vsaleRate = rw1.Item("SALE_RATE")
                    desc = rw1.Item("DESC1")
                    udid = rw1.Item("TRNASID")
                    ' The number of rows is the count divided by the labels-per-row setting,
                    ' rounded to a whole number, and at least 1. For example, qty 24 with 10
                    ' labels per row gives 2.4 and so 2 rows, while qty 4 gives 0.4, then 0,
                    ' raised to 1.
                    createbarcode = Val((qty / totlabels).ToString("0"))
                    If createbarcode <= 0 Then createbarcode = 1
                    vbito = rw1.Item("itemcode")
                    vubar = Val(rw1.Item("ubar"))
                    vlotno = rw1.Item("LOTNO")
                    itmname = rw1.Item("INW_ITM_NAME")
                    ' The column list is rebuilt for every bill line from the same columns table,
                    ' so every statement has the same column order.
                    q1 = "INSERT INTO BARCODES ("
                    q2 = ""
                    For Each r1 As DataRow In columns.Rows
                        q1 = q1 & r1("field") & ","
                    Next
                    q1 = Mid(q1, 1, q1.Length - 1)
                    q1 = q1 & ") VALUES "
                    ' Each pass appends one value tuple; all tuples for a line carry the same
                    ' values, including the same TRNASID.
                    For i As Integer = 1 To createbarcode
                        q2 = q2 & "("
                        For Each r1 As DataRow In columns.Rows
                            If r1("field").ToString.ToUpper = "TRNASID" Then
                                ' The id stored is the last 10 characters of the line's own
                                ' TRNASID, quoted as text.
                                field = rw1.Item(r1("field"))
                                q2 = q2 & "'" & MySqlHelper.EscapeString(Right(field, 10)) & "',"
                            ElseIf r1("field").ToString.ToUpper = "RSYMBL" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(lstring) & "',"
                            ElseIf r1("field").ToString.ToUpper = "BILLDT" Then
                                ' The bill date, parsed from the line's BILLDT, is written as
                                ' yyyy/MM/dd text.
                                q2 = q2 & "'" & udate.ToString("yyyy/MM/dd") & "',"
                            ElseIf r1("field").ToString.ToUpper = "ACCODE" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(acccode) & "',"
                            ElseIf r1("field").ToString.ToUpper = "CATLOG" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(rw1("CAT").ToString) & "',"
                            ElseIf r1("field").ToString.ToUpper = "OK" Then
                                If SearchColumns("OK", C1FlxGrid) Then
                                    q2 = q2 & "'" & IIf(rw1.Item("OK") = True, "1", "0") & "',"
                                Else
                                    q2 = q2 & "'1',"
                                End If
                            ElseIf r1("field").ToString.ToUpper = "COLOUR" Then
                                ' COLOUR, BRAND and MTRDTAIL each get a single space rather than a
                                ' value from the bill line.
                                q2 = q2 & "' ',"
                            ElseIf r1("field").ToString.ToUpper = "BRAND" Then
                                q2 = q2 & "' ',"
                            ElseIf r1("field").ToString.ToUpper = "MTRDTAIL" Then
                                q2 = q2 & "' ',"
                            ElseIf r1("field").ToString.ToUpper = "QCODE" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(itm) & "',"
                            ElseIf r1("field").ToString.ToUpper = "PARTY" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(party) & "',"
                            ElseIf r1("field").ToString.ToUpper = "MRP" Then
                                q2 = q2 & "'" & mrp & "',"
                            ElseIf r1("field").ToString.ToUpper = "DESC1" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(desc.Trim.ToUpper) & "',"
                            ElseIf r1("field").ToString.ToUpper = "ITEMID" Then
                                q2 = q2 & vbito & ","
                            ElseIf r1("field").ToString.ToUpper = "PRATE" Then
                                q2 = q2 & prate & ","
                            ElseIf r1("field").ToString.ToUpper = "BILNO" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(bilno) & "',"
                            ElseIf r1("field").ToString.ToUpper = "LOTNO" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(vlotno) & "',"
                            ElseIf r1("field").ToString.ToUpper = "INW_ITM_NAME" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(itmname) & "',"
                            ElseIf r1("field").ToString.ToUpper = "BCODE" Then
                                q2 = q2 & "'" & MySqlHelper.EscapeString(bcod) & "',"
                            ElseIf r1("field").ToString.ToUpper = "SALE_RATE" Then
                                q2 = q2 & vsaleRate & ","
                            Else
                                ' Any other barcode column is read from the bill line's column of
                                ' the same name, so the line must have that column or the lookup
                                ' throws and the Catch rolls back. The text from CheckColumnValue
                                ' is trimmed, upper-cased and added with no quotes added here.
                                field = CheckColumnValue(dt, r1("field"), rw1.Item(r1("field")), mySqlConn).Trim.ToUpper
                                If field.Trim.Length > 0 Then
                                    q2 = q2 & field & ","
                                End If
                            End If
                        Next
                        ' Each tuple ends with ")," and vbCr; the trim after the loop removes the
                        ' last comma and vbCr, leaving the statement closed by ")".
                        q2 = Mid(q2, 1, q2.Length - 1)
                        q2 = q2 & ")," & vbCr
                    Next
                    q2 = Mid(q2, 1, q2.Length - 2)
                    sql = q1 & q2 & ";"
                    ' A failed insert rolls back the delete and the rows of earlier lines and
                    ' leaves with False; Finally still disposes the tables and restores the
                    ' cursor.
                    If _Services.ExecuteQuery(sql, True, mySqlConn) = False Then
                        _Services.ExecuteQuery("rollback;", True, mySqlConn)
                        Exit Function
                    End If
                Next
                _Services.ExecuteQuery("commit;", True, mySqlConn)
            End If
            SaveNormalBarcode = True
        Catch ex As Exception
            ' An exception rolls back the same transaction and shows the message; the result stays
            ' False because it is only set to True at the end of the Try block.
            _Services.ExecuteQuery("rollback;", True, mySqlConn)
            XtraMessageBox.Show("[DataSaver : SaveNormalBarcode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            columns.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

End Class
