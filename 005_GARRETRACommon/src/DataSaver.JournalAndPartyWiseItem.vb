' Saves journal headers, journal lines and party-wise item rates by generating INSERT statements
' from each table's live column list. Each save reads the table's schema through
' _Services.GetSchema and writes the column names in schema order. It then walks the same schema
' rows again to emit one value per column: a matching parameter through GetValueToSave, or
' GetDefaultColumnValue for any column it does not recognise. SaveJournalMaster returns a header's
' TRNASID, and journal lines are tied to a header through the MASTERTRANSID column, which
' SaveJournaltransactions both deletes by and writes. Each method shows a wait cursor, reports
' exceptions in a warning box and returns 0 or False instead of throwing.
Imports RaldaDor.Utils
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports GARRETRA.Common.WinControls

Partial Public Class DataSaver : Inherits DtaSaverDispose

#Region "Save and Insert"


    ''' <summary>
    ''' Inserts one journaltrn header row and returns its TRNASID, or 0 when the save fails.
    ''' VOUCHERNO is ByRef, so the caller sees the number actually saved, which may differ from the
    ''' one passed in. A nonzero ptranid edits an existing header by deleting its row and
    ''' reinserting it under the same id in one transaction. ACGRPID and AMT default to Nothing,
    ''' which for these value types means 0.
    ''' </summary>
    Public Function SaveJournalMaster(ByVal ptranid As Integer, ByRef VOUCHERNO As Integer, ByVal SLIPNO As String, ByVal MNUTYPE As Integer, ByVal COMPANYID As Integer, _
                                       ByVal TRANSDATE As Date, ByVal USERID As Integer, ByVal SLIP As Integer, ByVal BILLCHEQ As String, _
                                        ByVal mysqlconn As MySqlConnection, Optional ByVal ACGRPID As Integer = Nothing, Optional ByVal AMT As Double = Nothing, _
                                        Optional ByVal RMK As String = "") As Integer
        Dim Result As New Integer
        Dim ErrStr As String = ""
        Dim SQLStr1 As String = ""
        Dim SQLStr2 As String = ""
        Dim SQLStr3 As String = ""
        Dim DeleteSQL As String = ""


        Dim SrNo As Integer = 0

        Dim TRNASID As Integer = ptranid 'MasterTranid

        Dim SchemeTable As New DataTable

        ' Keeps the voucher number as the caller passed it, before the lookup below may replace
        ' VOUCHERNO; the SLIP column depends on this original value.
        Dim CurrVoucherNo As Integer = VOUCHERNO


       

        Try
            Cursor.Current = Cursors.WaitCursor


            SchemeTable = _Services.GetSchema("journaltrn", mysqlconn.Database, mysqlconn).Tables(0)

            SQLStr2 = "INSERT INTO `journaltrn` ("
            ' Column names are upper-cased from the schema. The value loop below walks the same
            ' rows in the same order and appends exactly one value per row, so the Nth value
            ' always matches the Nth column.
            For Each rowitem As DataRow In SchemeTable.Rows
                SQLStr2 += "`" + rowitem("colname").ToString.ToUpper + "`,"
            Next
            SQLStr2 = Mid(SQLStr2, 1, SQLStr2.Length - 1) + ") VALUES "
            SQLStr3 = "("

            ''''''''''CHECK FOR ADDITION OF VOUCHERNO AND INCREMENT OF VOUCHERNO 
            If _Services.EntryExist("journaltrn", "VoucherNo=" + VOUCHERNO.ToString + " and mnuType=" + MNUTYPE.ToString + " and CompanyID=" + COMPANYID.ToString, mysqlconn, False) = 0 Then
                ' Runs only when no header already has this voucher number for the menu type and
                ' company. VOUCHERNO is then replaced by GetMaxNo for that menu type and company,
                ' so a new entry passed with 0 receives a generated number. An existing voucher
                ' number is kept, which lets an edit reuse it.
                VOUCHERNO = CInt(_Services.GetMaxNo("journaltrn", "VoucherNo", "mnuType=" + MNUTYPE.ToString + " and CompanyID=" + COMPANYID.ToString, mysqlconn))
            End If


            If TRNASID = 0 Then
                ' A zero id means a new header, and the id comes from GetMaxNo over the whole
                ' table. Otherwise the old row is queued for deletion and the same id is reused.
                TRNASID = CInt(_Services.GetMaxNo("journaltrn", "TRNASID", "", mysqlconn))
            Else
                DeleteSQL = "delete from journaltrn where (TrnasID=" + TRNASID.ToString + ");" + vbCr

            End If
            Result = TRNASID

            For Each rowitem As DataRow In SchemeTable.Rows
                ' DataRow lookups by column name ignore case here, so colname and COLNAME read the
                ' same schema field.
                Select Case (rowitem.Item("colname").ToString.ToUpper)
                    Case "TRNASID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), TRNASID, SchemeTable) + ","
                    Case "VOUCHERNO" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), VOUCHERNO, SchemeTable) + ","
                    Case "SLIPNO" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), SLIPNO, SchemeTable) + ","
                    Case "MNUTYPE" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), MNUTYPE, SchemeTable) + ","
                    Case "COMPANYID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), COMPANYID, SchemeTable) + ","
                    Case "TRANSDATE" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), TRANSDATE, SchemeTable) + ","
                    Case "USERID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), USERID, SchemeTable) + ","
                    Case "SLIP"
                        ' For a voucher passed in as 0, the slip column takes the generated
                        ' voucher number. If GetMaxNo yields 57, both VoucherNo and Slip are saved
                        ' as 57. Otherwise the SLIP argument is used.
                        If CurrVoucherNo = 0 Then
                            SQLStr3 += GetValueToSave(rowitem("COLNAME"), VOUCHERNO, SchemeTable) + ","
                        Else
                            SQLStr3 += GetValueToSave(rowitem("COLNAME"), SLIP, SchemeTable) + ","
                        End If

                    Case "BILLCHEQ" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), BILLCHEQ, SchemeTable) + ","
                    Case "ACGRPID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), ACGRPID, SchemeTable) + ","
                    Case "AMT" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), AMT, SchemeTable) + ","
                    Case "RMK" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), RMK, SchemeTable) + ","
                    Case Else : SQLStr3 += GetDefaultColumnValue(rowitem("COLNAME").ToString, SchemeTable) + ","
                End Select
            Next

            ' Closes the tuple. The trailing comma is dropped, then a closing parenthesis, a comma
            ' and vbCr are added. Those last two characters are cut and a semicolon appended, so
            ' (1,2, ends as (1,2);.
            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 1)
            SQLStr3 += ")," + vbCr
            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 2) + ";"

            ' The delete and the insert are wrapped in one start transaction and commit; DeleteSQL
            ' is empty for a new header.
            SQLStr1 = "start transaction;" + vbCr + DeleteSQL + SQLStr2 + vbCr + SQLStr3 + " commit;"

            ' On a reported failure a rollback is sent and 0 is returned, so a failed header save
            ' is distinguishable from a saved id.
            If _Services.ExecuteQuery(SQLStr1, True, mysqlconn) = False Then
                _Services.ExecuteQuery("rollback;", True, mysqlconn)
                Result = 0
            End If


            Application.DoEvents()


        Catch ex As Exception

            Result = 0
            XtraMessageBox.Show("[DataSaver - SaveJournalMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            SchemeTable.Dispose()
            Cursor.Current = Cursors.Default

        End Try


        Return Result

    End Function
    ''' <summary>
    ''' Inserts one journaltrn_trans line linked to a header through MASTERTRANSID and returns
    ''' ExecuteQuery's success flag. With DeleteBeforeInsert left at True, every existing line of
    ''' that header is removed first, so each True call wipes the lines that earlier calls inserted
    ''' for the same header. The line's own id comes from GetMaxNo on every call, and SRNO is stored
    ''' as given.
    ''' </summary>
    Public Function SaveJournaltransactions(ByVal MASTERTRANSID As Integer, ByVal REMARKS As String, ByVal MAINACID As Integer, ByVal PARTYACID As Integer, ByVal DEBIT As String, ByVal AMOUNT As Double, _
                                            ByVal BILLID As Integer, ByVal ALCODE As Integer, ByVal ALRATE As Double, ByVal ALONAMOUNT As Double, ByVal BBALANCE As Double, ByVal CRREMARK As String, _
                                            ByVal mysqlConn As MySqlConnection, ByVal MAC As Integer, ByVal ROWID As Integer, ByVal SRNO As Integer, _
                                            Optional ByVal MACDC As String = "", Optional ByVal MACAMT As Double = Nothing, Optional DeleteBeforeInsert As Boolean = True, Optional ByVal CHQNO As String = "") As Boolean

        Dim Result As New Boolean
        Dim ErrStr As String = ""
        Dim SQLStr1 As String = ""
        Dim SQLStr2 As String = ""
        Dim SQLStr3 As String = ""


        Dim LocalSrNo As Integer = 0

        Dim TRNASID As Integer = 0 'MasterTranid

        Dim SchemeTable As New DataTable

        Try
            Cursor.Current = Cursors.WaitCursor

            If DeleteBeforeInsert = True Then
                ' The delete runs and commits as a separate command before the insert is built.
                SQLStr1 = "delete from journaltrn_trans where (MasterTransID=" + MASTERTRANSID.ToString + "); commit;"

                If _Services.ExecuteQuery(SQLStr1, True, mysqlConn) = False Then
                    ' Result is still False here, so a failed delete returns False without
                    ' inserting. The Finally block still runs on this early Return, disposing the
                    ' schema table and restoring the cursor.
                    Return Result
                End If
            End If


            SchemeTable = _Services.GetSchema("journaltrn_trans", mysqlConn.Database, mysqlConn).Tables(0)

            SQLStr2 = "INSERT INTO `journaltrn_trans` ("
            For Each rowitem As DataRow In SchemeTable.Rows
                SQLStr2 += "`" + rowitem("colname").ToString.ToUpper + "`,"
            Next
            SQLStr2 = Mid(SQLStr2, 1, SQLStr2.Length - 1) + ") VALUES "
            SQLStr3 = "("

            ' A fresh id is taken for each line; MASTERTRANSID, not TRNASID, ties the line to its
            ' header.
            TRNASID = CInt(_Services.GetMaxNo("journaltrn_trans", "TRNASID", "", mysqlConn))
            For Each rowitem As DataRow In SchemeTable.Rows
                Select Case (rowitem.Item("colname").ToString.ToUpper)
                    Case "TRNASID" : SQLStr3 += GetValueToSave(rowitem("colname"), TRNASID, SchemeTable) + ","
                    Case "SRNO" : SQLStr3 += GetValueToSave(rowitem("colname"), SRNO, SchemeTable) + ","
                    Case "MASTERTRANSID" : SQLStr3 += GetValueToSave(rowitem("colname"), MASTERTRANSID, SchemeTable) + ","
                    Case "REMARKS" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), REMARKS, SchemeTable) + ","
                    Case "MAINACID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), MAINACID, SchemeTable) + ","
                    Case "PARTYACID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), PARTYACID, SchemeTable) + ","
                    Case "DEBIT" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), DEBIT, SchemeTable) + ","
                    Case "AMOUNT" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), AMOUNT, SchemeTable) + ","
                    Case "BILLID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), BILLID, SchemeTable) + ","
                    Case "ALCODE" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), ALCODE, SchemeTable) + ","
                    Case "ALRATE" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), ALRATE, SchemeTable) + ","
                    Case "ALONAMOUNT" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), ALONAMOUNT, SchemeTable) + ","
                    Case "BBALANCE" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), BBALANCE, SchemeTable) + ","
                    Case "CRREMARK" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), CRREMARK, SchemeTable) + ","
                    Case "MAC" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), MAC, SchemeTable) + ","
                    Case "ROWID" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), ROWID, SchemeTable) + ","
                    Case "MACDC" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), MACDC, SchemeTable) + ","
                    Case "MACAMT" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), MACAMT, SchemeTable) + ","
                    Case "CHQNO" : SQLStr3 += GetValueToSave(rowitem("COLNAME"), CHQNO, SchemeTable) + ","
                    Case Else : SQLStr3 += GetDefaultColumnValue(rowitem("colname").ToString, SchemeTable) + ","
                End Select
            Next
            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 1)
            SQLStr3 += ")," + vbCr
            ' Closes the value tuple the same way as the header save, leaving a single tuple
            ' ending in a semicolon.
            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 2) + "; "

            ' No start transaction here: the insert is sent with a trailing commit, and its
            ' reported result becomes the return value.
            SQLStr1 = SQLStr2 + vbCr + SQLStr3 + " commit; "

            Result = _Services.ExecuteQuery(SQLStr1, True, mysqlConn)


            Application.DoEvents()


        Catch ex As Exception
            Result = False
            XtraMessageBox.Show("[DataSaver - SaveJournalTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            SchemeTable.Dispose()
            Cursor.Current = Cursors.Default
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Inserts one party_item_trans row for an account, item and company, always under a new id
    ''' from GetMaxNo. It returns that id, or 0 if the insert reports failure or throws. Nothing is
    ''' deleted first, so two calls for the same party and item leave two rows.
    ''' </summary>
    Public Function SavePartyWiseItem(ByVal pACGRPID As Integer, ByVal pACID As Integer, ByVal pITCODE As String, ByVal pITEMCODE As Integer, _
                                     ByVal pITEMNAME As String, ByVal pCUT As Double, ByVal pPER As String, ByVal pRATES As Double, _
                                      ByVal pDIS_PERC As Double, ByVal pCOMPANYID As Integer, ByVal mysqlconn As MySqlConnection) As Integer



        Dim Result As New Integer
        Dim ErrStr As String = ""
        Dim SQLStr1 As String = ""
        Dim SQLStr2 As String = ""
        Dim SQLStr3 As String = ""


        Dim TRNASID As Integer = 0

        Dim SchemeTable As New DataTable

        Try
            Cursor.Current = Cursors.WaitCursor


            SchemeTable = _Services.GetSchema("party_item_trans", mysqlconn.Database, mysqlconn).Tables(0)

            SQLStr2 = "INSERT INTO `party_item_trans` ("
            For Each rowitem As DataRow In SchemeTable.Rows
                SQLStr2 += "`" + rowitem("colname").ToString.ToUpper + "`,"
            Next
            SQLStr2 = Mid(SQLStr2, 1, SQLStr2.Length - 1) + ") VALUES "
            SQLStr3 = "("

            ' Result holds the new id before the insert runs and is reset to 0 below if
            ' ExecuteQuery reports failure.
            TRNASID = CInt(_Services.GetMaxNo("party_item_trans", "TRNASID", "", mysqlconn))
            Result = TRNASID

            For Each rowitem As DataRow In SchemeTable.Rows
                Select Case (rowitem.Item("colname").ToString.ToUpper)
                    Case "TRNASID" : SQLStr3 += GetValueToSave(rowitem("colname"), TRNASID, SchemeTable) + ","
                    Case "ACGRPID" : SQLStr3 += GetValueToSave(rowitem("colname"), pACGRPID, SchemeTable) + ","
                    Case "ACID" : SQLStr3 += GetValueToSave(rowitem("colname"), pACID, SchemeTable) + ","
                    Case "ITCODE" : SQLStr3 += GetValueToSave(rowitem("colname"), pITCODE, SchemeTable) + ","
                    Case "ITEMCODE" : SQLStr3 += GetValueToSave(rowitem("colname"), pITEMCODE, SchemeTable) + ","
                    Case "ITEMNAME" : SQLStr3 += GetValueToSave(rowitem("colname"), pITEMNAME, SchemeTable) + ","
                    Case "CUT" : SQLStr3 += GetValueToSave(rowitem("colname"), pCUT, SchemeTable) + ","
                    Case "PER" : SQLStr3 += GetValueToSave(rowitem("colname"), pPER, SchemeTable) + ","
                    Case "RATES" : SQLStr3 += GetValueToSave(rowitem("colname"), pRATES, SchemeTable) + ","
                    Case "DIS_PERC" : SQLStr3 += GetValueToSave(rowitem("colname"), pDIS_PERC, SchemeTable) + ","
                    Case "COMPANYID" : SQLStr3 += GetValueToSave(rowitem("colname"), pCOMPANYID, SchemeTable) + ","
                    Case Else : SQLStr3 += GetDefaultColumnValue(rowitem("colname").ToString, SchemeTable) + ","
                End Select
            Next

            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 1)
            SQLStr3 += ")," + vbCr
            SQLStr3 = Mid(SQLStr3, 1, SQLStr3.Length - 2) + ";"

            ' Only the insert is sent, with no delete and no trailing commit in the command text.
            SQLStr1 = SQLStr2 + vbCr + SQLStr3

            If _Services.ExecuteQuery(SQLStr1, True, mysqlconn) = False Then
                Result = 0
            End If


            Application.DoEvents()


        Catch ex As Exception

            Result = 0
            XtraMessageBox.Show("[DataSaver - SavePartyWiseItem]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            ' Runs on every path, including the Catch, so the schema table is released and the
            ' wait cursor is always restored.
            SchemeTable.Dispose()
            Cursor.Current = Cursors.Default

        End Try


        Return Result


    End Function

#End Region


End Class
