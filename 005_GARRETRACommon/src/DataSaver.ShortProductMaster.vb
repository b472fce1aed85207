' Builds and runs raw SQL text against the `itemmaster` table of a MySQL database. One function
' inserts a new item from a few fields, and the other updates an existing item by its id. Both
' read the table's column list at run time through _Services.GetSchema and walk it in schema
' order, so each statement names the columns the live table has. Each value is formatted by
' GetValueToSave against that same schema table. On insert, columns a function does not handle are
' filled with GetDefaultColumnValue; on update they are left untouched. Errors are caught, shown
' in a message box and reported through the return value rather than thrown.
Imports GARRETRA.Users.Manager
Imports GARRETRA.Core
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports sysmanage.Module1
Imports Newtonsoft.Json
Imports GARRETRA.Options.Interface
Imports RaldaDor

Partial Public Class DataSaver
    Inherits DtaSaverDispose
    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    '        COMPLE SAVE PRODUCT MASTER
    '******************************************************************************************
    '******************************************************************************************
    Public Function SaveShortProductMaster(ByVal pITEMNAME As String, ByVal pITEMRATE As Double,
                                       ByVal pCUT As Double, ByVal pPER As String, ByVal pITCODE As String,
                                       ByVal pRateType As RateType, ByVal pCDNUM As Integer,
                                       ByVal mysqlconn As MySqlConnection) As Integer
        ' Inserts one item row and returns its new TRNASID, or 0 when the statement fails or any
        ' exception occurs, so callers can test the result against zero. pITEMRATE lands in only
        ' one of the three rate columns, chosen by pRateType, and the other two are written as 0.
        Dim Success As Integer = 0
        Dim iQRY As String = ""
        Dim strColumnNames As String = ""
        Dim strValuesToSave As String = ""
        Dim nTransId As Integer = 0
        Dim dt As New DataTable

        Try
            ' The wait cursor is reset in Finally, so it is restored even when the insert throws.
            Cursor.Current = Cursors.WaitCursor


            ' The schema rows drive both the column list and the value list. Because both loops
            ' walk dt.Rows in the same order, each value sits at the same position as its column
            ' name.
            dt = _Services.GetSchema("itemmaster", mysqlconn.Database,
                                     mysqlconn).Tables(0)
            strColumnNames = "INSERT INTO `itemmaster` ("
            For Each dr As DataRow In dt.Rows
                strColumnNames += "`" & dr("colname").ToString.ToUpper & "`,"
            Next
            ' Mid drops the trailing comma left by the loop, so "...`CUT`," becomes "...`CUT`"
            ' before ") VALUES " is added.
            strColumnNames = Mid(strColumnNames, 1, strColumnNames.Length - 1) + ") VALUES "

            strValuesToSave = "("

            ' The new id comes from GetMaxNo on TRNASID before the insert and is kept in Success
            ' so it can be returned; it is reset to 0 below if the statement fails.
            nTransId = _Services.GetMaxNo("itemmaster", "TRNASID", "", mysqlconn)
            Success = nTransId
            ' Every schema column gets exactly one value here, either from a parameter or from
            ' GetDefaultColumnValue in Case Else, which keeps the value count equal to the column
            ' count.
            For Each dr As DataRow In dt.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "TRNASID" : strValuesToSave += GetValueToSave(dr("colname"), nTransId, dt) & ","
                    Case "ITEMNAME" : strValuesToSave += GetValueToSave(dr("colname"), pITEMNAME, dt) & ","
                    ' With pRateType PURCHASES and pITEMRATE 12.5, ITEMRATE gets 12.5 while
                    ' ITEMSALERATE and RETAIL_RATE get 0. A rate type other than PURCHASES, SALES
                    ' or RETAIL leaves all three at 0.
                    Case "ITEMRATE"
                        If pRateType = RateType.PURCHASES Then
                            strValuesToSave += GetValueToSave(dr("colname"), pITEMRATE, dt) & ","
                        Else
                            strValuesToSave += GetValueToSave(dr("colname"), 0, dt) & ","
                        End If
                    Case "ITEMSALERATE"
                        If pRateType = RateType.SALES Then
                            strValuesToSave += GetValueToSave(dr("colname"), pITEMRATE, dt) & ","
                        Else
                            strValuesToSave += GetValueToSave(dr("colname"), 0, dt) & ","
                        End If
                    Case "CUT" : strValuesToSave += GetValueToSave(dr("colname"), pCUT, dt) & ","
                    Case "PER"
                        ' Only the first character is kept and upper-cased, so "kg" is stored as
                        ' "K" and an empty string stays empty.
                        pPER = Mid(pPER, 1, 1).ToUpper
                        strValuesToSave += GetValueToSave(dr("colname"), pPER, dt) & ","
                    Case "ITCODE" : strValuesToSave += GetValueToSave(dr("colname"), pITCODE, dt) & ","
                    Case "RETAIL_RATE"
                        If pRateType = RateType.RETAIL Then
                            strValuesToSave += GetValueToSave(dr("colname"), pITEMRATE, dt) & ","
                        Else
                            strValuesToSave += GetValueToSave(dr("colname"), 0, dt) & ","
                        End If
                    Case "CDNUM" : strValuesToSave += GetValueToSave(dr("colname"), pCDNUM, dt) & ","
                    Case Else : strValuesToSave += GetDefaultColumnValue(dr("colname").ToString, dt) & ","
                End Select
            Next
            ' Together these three steps turn "(7,'Bolt',0," into "(7,'Bolt',0);". The first drops
            ' the last comma, the second appends ")," with a carriage return, and the third cuts
            ' those two trailing characters and adds the closing semicolon.
            strValuesToSave = Mid(strValuesToSave, 1, strValuesToSave.Length - 1)
            strValuesToSave += ")," & vbCr
            strValuesToSave = Mid(strValuesToSave, 1, strValuesToSave.Length - 2) + ";"

            iQRY = strColumnNames + vbCr + strValuesToSave

            ' A failed execution overrides the id already held in Success, so a nonzero return
            ' means the statement ran.
            If Not _Services.ExecuteQuery(iQRY, True, mysqlconn) Then Success = 0
            ' DoEvents lets the form process pending messages before control returns to the
            ' caller.
            Application.DoEvents()
        Catch ex As Exception
            ' Any exception, including one from GetSchema or GetMaxNo, yields 0 after the message
            ' is shown.
            Success = 0
            XtraMessageBox.Show("[DataSaver - SaveShortProductMaster]" & vbCrLf & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return Success
    End Function

    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    '        COMPLE UPDATE  PRODUCT MASTER
    '******************************************************************************************
    '******************************************************************************************
    Public Function UpdateProductMaster(ByVal TRANSID As Integer,
                                        ByVal ITEMNAME As Object, ByVal ITEMDESC As Object,
                                        ByVal ITEMRATE As Double,
                                        ByVal ITEMSALERATE As Object, ByVal CUT As Object, ByVal PER As Object,
                                        ByVal mySqlconn As MySqlConnection,
                                        Optional ByVal QNAME As String = "",
                                        Optional ByVal DESG As String = "",
                                        Optional ByVal RL_01 As Double = 0,
                                        Optional ByVal RL_02 As Double = 0,
                                        Optional ByVal RL_03 As Double = 0,
                                        Optional ByVal RL_04 As Double = 0,
                                        Optional ByVal RL_05 As Double = 0,
                                        Optional ByVal IMAGE As String = "default.png",
                                        Optional ByVal GPNAME As String = "",
                                        Optional ByVal HSNCODE As String = "",
                                        Optional ByVal GST_SGR As Integer = 0,
                                        Optional ByVal GST_RATE As Double = 0
                                        ) As Boolean
        ' Updates the handled columns of the itemmaster row whose trnasid equals TRANSID. It
        ' returns the result of ExecuteQuery, or False after showing any exception. Optional
        ' parameters left at their defaults are still written, so omitting RL_01 stores 0 and
        ' omitting IMAGE stores "default.png".
        Dim Success As Boolean = False
        Dim iQRY As String = ""
        Dim strColumnNames As String = ""
        Dim dt As New DataTable
        Dim GRP_ID As Integer = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            ' A group id is obtained only when GPNAME is not blank; otherwise GRP_ID stays 0 and
            ' SUBGRPID is set to 0. This call runs before the schema is read, and nothing here
            ' undoes its effect if the update later fails.
            If GPNAME.Trim.Length > 0 Then GRP_ID = SaveProductGroup(GPNAME, mySqlconn)

            dt = _Services.GetSchema("itemmaster", mySqlconn.Database,
                                     mySqlconn).Tables(0)
            strColumnNames = "UPDATE `itemmaster` SET "
            ' Only columns named in the Select produce a SET clause. Any other schema column is
            ' skipped and keeps its stored value.
            For Each dr As DataRow In dt.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "ITEMNAME" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), ITEMNAME, dt) & ","
                    Case "ITEMDESC" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), ITEMDESC, dt) & ","
                    Case "ITEMRATE" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), ITEMRATE, dt) & ","
                    Case "ITEMSALERATE" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), ITEMSALERATE, dt) & ","
                    Case "CUT" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), CUT, dt) & ","
                    Case "PER"
                        strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), PER, dt) & ","
                    Case "QNAME" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), QNAME, dt) & ","
                    Case "DESG" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), DESG, dt) & ","
                    Case "RL_01" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), RL_01, dt) & ","
                    Case "RL_02" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), RL_02, dt) & ","
                    Case "RL_03" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), RL_03, dt) & ","
                    Case "RL_04" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), RL_04, dt) & ","
                    Case "RL_05" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), RL_05, dt) & ","
                    Case "IMAGE" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), IMAGE, dt) & ","
                    Case "SUBGRPID" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), GRP_ID, dt) & ","
                    Case "GPNAME" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), GPNAME, dt) & ","
                    Case "HSNCODE" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), HSNCODE, dt) & ","
                    Case "GST_SGR" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), GST_SGR, dt) & ","
                    ' The GST_RATE parameter is written to the ITEMVATPER column.
                    Case "ITEMVATPER" : strColumnNames += "`" & dr("colname").ToString.ToUpper & "`=" & GetValueToSave(dr("colname"), GST_RATE, dt) & ","
                End Select
            Next
            ' Removes the comma left after the last assignment.
            strColumnNames = Mid(strColumnNames, 1, strColumnNames.Length - 1)

            ' The WHERE clause limits the change to a single id, and the appended commit is sent
            ' in the same call.
            iQRY = strColumnNames & " where (trnasid=" & TRANSID.ToString & "); commit;"

            Success = _Services.ExecuteQuery(iQRY, True, mySqlconn)
            Application.DoEvents()
        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[DataSaver - UpdateProductMaster]" & vbCrLf & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return Success
    End Function
End Class
