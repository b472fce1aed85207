' Writes a challan's single line to ctrans, and individual taka rows to takas, for purchase and
' mill modules. SaveChallanTransactions sends one batch that starts a transaction, deletes the
' bill's ctrans rows, inserts one new row and commits. When the mode allows it, the method first
' creates the item master entry and then looks up its HSN code through GetHSNCode. SaveTaka
' inserts one taka per call; with DeleteInsert it first removes all of the bill's takas in an
' uncommitted transaction, so the caller must pass DeleteInsert only on the first row of a bill.
' Both methods build their column lists from the table schema, show a wait cursor while they run
' and report errors with a warning box.
Imports System.Data
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Several ctrans columns hold data other than what their names suggest. DSUBLST stores "party
    ''' [city]", SIZEDESC the selected bills, DESG the voucher date as text, GQTY the commission,
    ''' KFC_AMT the total payment, GST_CESS the total purchase, KFC_RATE the commission rate and
    ''' SIZE_M the payment voucher number.
    ''' </summary>
    Public Function SaveChallanTransactions(ByVal pbillid As Integer, ByVal itemname As String, ByVal pcs As Integer, ByVal qty As Double, ByVal rate As Double,
                                            ByVal amount As Double, ByVal pcompanyid As Integer, ByVal pmenutype As Integer,
                                            ByVal pbilldate As Date, ByVal pproductmanagemode As Enumerations.ProductManageMode, ByVal mysqlconn As MySqlConnection, ByVal partyname As String, ByVal selectedbills As String, ByVal vhdate As DateTime, ByVal partycity As String,
                                            ByVal dcommission As Double, ByVal vatpercentage As Double, ByVal totalpayment As Double, ByVal totalpurchase As Double, ByVal commrate As Double, ByVal payvoucherno As Integer) As Boolean
        Dim retval As Boolean = False
        Dim sSql As String = ""
        Dim fields As String = ""
        Dim values As String = ""
        Dim tmpVal As String = ""
        Dim hftable As New DataTable
        Dim itemid As Integer = 0
        Dim delSql As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The delete travels in the same batch as the insert and the COMMIT, so the old rows
            ' are replaced only if the whole batch succeeds.
            delSql = "START TRANSACTION;" + vbCrLf + "delete from ctrans where (BILLTRANSID=" & pbillid & ");" + vbCrLf
            ' delSql has just been assigned a non-empty string, so this block always runs.
            If delSql <> "" Then

                ' Only ADD_IF_NOT_EXISTS creates missing items; in every other mode itemid stays
                ' 0. The name is escaped for the WHERE text by doubling backslashes and single
                ' quotes, so O'Neil becomes O''Neil. GenerateItemCode runs even when the item
                ' already exists, but its code is used only when a new item is saved with unit PCS
                ' and a SALES rate type.
                If pproductmanagemode = Enumerations.ProductManageMode.ADD_IF_NOT_EXISTS Then
                    itemid = _Services.EntryExist("itemmaster", "ITEMNAME='" & Replace(Replace(CStr(itemname), "\", "\\"), "'", "''") & "'", mysqlconn, False)
                    Dim itmIsNew As Integer = 0
                    Dim itmcode As String = _commonfnc.GenerateItemCode(itemname, itmIsNew, mysqlconn)
                    If itemid <= 0 Then
                        itemid = SaveShortProductMaster(itemname, rate, 0, "PCS", itmcode, Enumerations.RateType.SALES, itmIsNew, mysqlconn)
                    End If
                End If

                sSql = delSql
                fields = ""
                values = ""
                hftable = _Services.GetSchema("ctrans", mysqlconn.Database, mysqlconn).Tables(0)
                Dim dRow As DataRow
                For Each dRow In hftable.Rows
                    ' Column names come from the schema, upper-cased and wrapped in backticks, in
                    ' the same order as the values built alongside them.
                    fields = fields & "`" & dRow("colName").ToUpper & "`,"
                    Select Case dRow("colName").ToUpper
                        Case "TRNASID"
                            ' Pads the bill id to 12 digits and the line number to 3 digits:
                            ' pbillid 57 gives "000000000057.001". The row number is always 1
                            ' because only one line is saved.
                            tmpVal = Format(CInt(pbillid), Replace(Space(12), " ", "0")) + "." + Format(CInt(1), Replace(Space(3), " ", "0"))
                            values = values & GetValueToSave(dRow("colName"), tmpVal, hftable) & ","
                        Case "BILLTRANSID"
                            values = values & GetValueToSave(dRow("colName"), pbillid, hftable) & ","
                        Case "SRNO"
                            values = values & GetValueToSave(dRow("colName"), 1, hftable) & ","
                        Case "DESC1"
                            values = values & GetValueToSave(dRow("colName"), itemname, hftable) & ","
                        Case "DSUBLST"
                            values = values & GetValueToSave(dRow("colName"), partyname & " [" & partycity & "]", hftable) & ","
                        Case "SIZEDESC"
                            values = values & GetValueToSave(dRow("colName"), selectedbills, hftable) & ","
                        Case "DESG"
                            ' Stored as day/month/year text with two-digit day and month, not as a
                            ' date value.
                            values = values & GetValueToSave(dRow("colName"), vhdate.ToString("dd/MM/yyyy"), hftable) & ","
                        Case "GQTY"
                            values = values & GetValueToSave(dRow("colName"), dcommission, hftable) & ","
                        Case "PCS"
                            values = values & GetValueToSave(dRow("colName"), pcs, hftable) & ","
                        ' The pieces and quantity are written twice: to PCS/QTY and to SCS/SQTY.
                        Case "SCS"
                            values = values & GetValueToSave(dRow("colName"), pcs, hftable) & ","
                        Case "QTY"
                            values = values & GetValueToSave(dRow("colName"), qty, hftable) & ","
                        Case "SQTY"
                            values = values & GetValueToSave(dRow("colName"), qty, hftable) & ","
                        Case "RATE", "ACITEMRATE"
                            values = values & GetValueToSave(dRow("colName"), rate, hftable) & ","
                        Case "AMOUNT"
                            values = values & GetValueToSave(dRow("colName"), amount, hftable) & ","
                        Case "ITEMCODE"
                            values = values & GetValueToSave(dRow("colName"), itemid, hftable) & ","
                        Case "COMPANYID"
                            values = values & GetValueToSave(dRow("colName"), pcompanyid, hftable) & ","
                        Case "BILLDT"
                            values = values & GetValueToSave(dRow("colName"), pbilldate, hftable) & ","
                        Case "MENU_TYPE"
                            values = values & GetValueToSave(dRow("colName"), pmenutype, hftable) & ","
                        Case "VATPERCENTAGE"
                            values = values & GetValueToSave(dRow("colname"), vatpercentage, hftable) & ","
                        Case "KFC_AMT"
                            values = values & GetValueToSave(dRow("colName"), totalpayment, hftable) & ","
                        Case "GST_CESS"
                            values = values & GetValueToSave(dRow("colName"), totalpurchase, hftable) & ","
                        Case "KFC_RATE"
                            values = values & GetValueToSave(dRow("colName"), commrate, hftable) & ","
                        Case "HSNCODE"
                            ' Issues a separate query for each call; an item that is missing, or
                            ' an itemid of 0, yields an empty HSN code.
                            values = values & GetValueToSave(dRow("colName"), GetHSNCode(itemid, mysqlconn), hftable) & ","
                        Case "SIZE_M"
                            values = values & GetValueToSave(dRow("colName"), payvoucherno, hftable) & ","
                        Case Else
                            values = values & GetDefaultColumnValue(dRow("colName"), hftable) & ","
                    End Select
                Next
                fields = Mid$(fields, 1, fields.Length - 1)
                values = Mid$(values, 1, values.Length - 1)
                ' Every ctrans column is filled, with columns that have no argument taking
                ' GetDefaultColumnValue.
                sSql = sSql & "INSERT INTO CTRANS (" & fields & ") VALUES (" & values & ");" + vbCrLf
                ' Removes the final character of the trailing vbCrLf, so the text ends "...);" &
                ' vbCr, and then appends COMMIT; to close the transaction opened by the delete.
                sSql = Mid$(sSql, 1, sSql.Length - 1) & "COMMIT;"
                retval = _Services.ExecuteQuery(sSql, True, mysqlconn)
                If retval = False Then
                    ' A separate ROLLBACK is sent only when ExecuteQuery reports failure. An
                    ' exception skips it and goes straight to the Catch.
                    _Services.ExecuteQuery("ROLLBACK;", True, mysqlconn)
                End If
            End If

            ' Lets the form process pending messages before the cursor is restored in Finally.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[DataSaver - SaveChallanTransactions 2]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            hftable.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' The result is assigned through the function name, so it returns "" when no itemmaster row
    ''' has trnasid = itemid, or after an error has been shown.
    ''' </summary>
    Private Function GetHSNCode(ByVal itemid As Integer, ByVal mysqlconn As MySqlConnection) As String
        GetHSNCode = ""
        Dim sSql As String = ""
        Dim dt As New DataTable
        Try
            sSql = "select hsncode from itemmaster where (trnasid=" & itemid & ");"
            dt = _commonfnc.GetData(sSql, mysqlconn, False)
            If dt.Rows.Count > 0 Then
                GetHSNCode = dt.Rows(0).Item("hsncode")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver - GetHSNCode]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Inserts exactly one taka row. DeleteInsert removes every taka of BILLID, so passing True on
    ''' a later row of the same bill would also delete the rows committed by earlier calls.
    ''' ModuleType decides the TRTYPE code and whether PCS/QTY land in the purchase (P) or sale (S)
    ''' columns.
    ''' </summary>
    Public Function SaveTaka(ByVal ModuleType As DataSaver.ModuleTypes, ByVal SRNO As Integer, ByVal BILLID As Integer,
                             ByVal ITEMID As Integer, ByVal LOTNO As String, ByVal DPCS As Integer, ByVal DQTY As Double,
                             ByVal PCS As Integer, ByVal QTY As Double, ByVal SHORTQTY As Double, ByVal SHRT_PER As Double,
                             ByVal RATE As Double, ByVal AMOUNT As Double, ByVal mysqlconn As MySqlConnection, Optional ByVal DeleteInsert As Boolean = False) As Boolean
        Dim retval As Boolean = False
        Dim sSql As String = ""
        Dim fields As String = ""
        Dim values As String = ""
        Dim tmpVal As String = ""
        Dim hftable As New DataTable
        ' Built like the challan key: BILLID 57 and SRNO 3 give "000000000057.003", which is
        ' stored in both TAKAROW and UID.
        Dim pItemCode As String = Format(CInt(BILLID), Replace(Space(12), " ", "0")) + "." + Format(CInt(SRNO), Replace(Space(3), " ", "0"))
        Try
            Cursor.Current = Cursors.WaitCursor
            If DeleteInsert = True Then
                sSql = "start transaction; delete from takas where (billid=" & BILLID & ");"
                ' Exit Function returns False, and Finally still runs, so the rollback is issued
                ' for the failed delete batch.
                If _Services.ExecuteQuery(sSql, True, mysqlconn) = False Then
                    Exit Function
                End If
            End If
            sSql = ""
            fields = ""
            values = ""
            hftable = _Services.GetSchema("takas", mysqlconn.Database, mysqlconn).Tables(0)
            fields = "INSERT INTO `takas` ("
            Dim dRow As DataRow
            For Each dRow In hftable.Rows
                fields = fields & "`" & dRow("colname").ToString.ToUpper & "`,"
            Next
            fields = Mid$(fields, 1, fields.Length - 1) + ") VALUES "
            values = "("
            ' A single key is taken before building the row; GetMaxNo's result is stored in the
            ' string tmpVal and written as TRNASID.
            tmpVal = _Services.GetMaxNo("takas", "TrnasID", "", mysqlconn)
            For Each dRow In hftable.Rows
                Select Case dRow("colname").ToString.ToUpper
                    Case "TRNASID"
                        values = values & GetValueToSave(dRow("colname"), tmpVal, hftable) & ","
                    Case "TRTYPE"
                        ' Only GRAYPURCHASE (GPUR), MILLINWARD (MINW) and MILLOUTWARD (MOUT)
                        ' produce a TRTYPE value here.
                        Select Case ModuleType
                            Case DataSaver.ModuleTypes.GRAYPURCHASE
                                values = values & GetValueToSave(dRow("colname"), "GPUR", hftable) & ","
                            Case DataSaver.ModuleTypes.MILLINWARD
                                values = values & GetValueToSave(dRow("colname"), "MINW", hftable) & ","
                            Case DataSaver.ModuleTypes.MILLOUTWARD
                                values = values & GetValueToSave(dRow("colname"), "MOUT", hftable) & ","
                        End Select

                    Case "BILLID"
                        values = values & GetValueToSave(dRow("colname"), BILLID, hftable) & ","

                    Case "UBILLID"
                        ' UBILLID repeats BILLID.
                        values = values & GetValueToSave(dRow("colname"), BILLID, hftable) & ","
                    Case "TAKAROW"
                        values = values & GetValueToSave(dRow("colname"), pItemCode, hftable) & ","
                    Case "UID"
                        values = values & GetValueToSave(dRow("colname"), pItemCode, hftable) & ","
                    Case "ITEMCODE"
                        values = values & GetValueToSave(dRow("colname"), ITEMID, hftable) & ","
                    Case "LOTNO"
                        values = values & GetValueToSave(dRow("colname"), LOTNO, hftable) & ","
                    Case "PCS"
                        values = values & GetValueToSave(dRow("colname"), PCS, hftable) & ","
                    Case "QTY"
                        values = values & GetValueToSave(dRow("colname"), QTY, hftable) & ","
                    Case "DPCS"
                        values = values & GetValueToSave(dRow("colname"), DPCS, hftable) & ","
                    Case "DQTY"
                        values = values & GetValueToSave(dRow("colname"), DQTY, hftable) & ","
                    Case "PPCS"
                        ' Inward modules, gray purchase and mill inward, put PCS and QTY in the P
                        ' columns and 0 in the S columns; mill outward does the reverse. For
                        ' example, 5 pieces on MILLOUTWARD store PPCS=0 and SPCS=5.
                        Select Case ModuleType
                            Case DataSaver.ModuleTypes.GRAYPURCHASE, DataSaver.ModuleTypes.MILLINWARD
                                values = values & GetValueToSave(dRow("colname"), PCS, hftable) & ","
                            Case DataSaver.ModuleTypes.MILLOUTWARD
                                values = values & GetValueToSave(dRow("colname"), 0, hftable) & ","
                        End Select

                    Case "PQTY"
                        Select Case ModuleType
                            Case DataSaver.ModuleTypes.GRAYPURCHASE, DataSaver.ModuleTypes.MILLINWARD
                                values = values & GetValueToSave(dRow("colname"), QTY, hftable) & ","
                            Case DataSaver.ModuleTypes.MILLOUTWARD
                                values = values & GetValueToSave(dRow("colname"), 0, hftable) & ","
                        End Select

                    Case "SPCS"
                        Select Case ModuleType
                            Case DataSaver.ModuleTypes.GRAYPURCHASE, DataSaver.ModuleTypes.MILLINWARD
                                values = values & GetValueToSave(dRow("colname"), 0, hftable) & ","
                            Case DataSaver.ModuleTypes.MILLOUTWARD
                                values = values & GetValueToSave(dRow("colname"), PCS, hftable) & ","
                        End Select

                    Case "SQTY"
                        Select Case ModuleType
                            Case DataSaver.ModuleTypes.GRAYPURCHASE, DataSaver.ModuleTypes.MILLINWARD
                                values = values & GetValueToSave(dRow("colname"), 0, hftable) & ","
                            Case DataSaver.ModuleTypes.MILLOUTWARD
                                values = values & GetValueToSave(dRow("colname"), QTY, hftable) & ","
                        End Select

                    Case "SHORT"
                        values = values & GetValueToSave(dRow("colname"), SHORTQTY, hftable) & ","
                    Case "SHRT_PER"
                        values = values & GetValueToSave(dRow("colname"), SHRT_PER, hftable) & ","
                    Case "RATE"
                        values = values & GetValueToSave(dRow("colname"), RATE, hftable) & ","
                    Case "AMOUNT"
                        values = values & GetValueToSave(dRow("colname"), AMOUNT, hftable) & ","
                    Case Else
                        values = values & GetDefaultColumnValue(dRow("colname").ToString, hftable) & ","
                End Select
            Next

            ' The value list is closed in three steps. "(1,2," loses its comma, becomes "(1,2)," &
            ' vbCr, and then its last two characters are cut, ending as "(1,2); ".
            values = Mid$(values, 1, values.Length - 1)
            values = values & ")," & vbCr
            values = Mid$(values, 1, values.Length - 2) & "; "
            ' The trailing commit also closes the transaction opened by the delete, making the
            ' delete and this insert permanent together.
            sSql = fields + vbCr + values & " commit; "
            retval = _Services.ExecuteQuery(sSql, True, mysqlconn)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[DataSaver - SaveTaka]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The old takas are deleted in the transaction that the insert commits, so a failed insert keeps them.
            If DeleteInsert AndAlso Not retval Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            hftable.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return retval
    End Function

End Class
