' Writes one line item of a short bill into btrans, or into the table named by DATA_SAVING_TABLE,
' using a column list read from that table's schema. When asked, it first starts a transaction and
' deletes the existing btrans and ctrans rows of the bill. The commit at the end of the insert
' closes that transaction, and the Finally block rolls it back if the insert did not succeed. The
' line's transaction ID is built from the bill ID and serial number and passed back through
' TRNSID.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Options.Interface
Imports GARRETRA.Validator.Interface

Partial Public Class DataSaver
    Inherits DtaSaverDispose

#Region "Short Bill Transactions"
    ''' <summary>
    ''' Returns True only when the insert query reports success. IsthisOutward decides whether
    ''' pieces and quantity are booked to the S columns or the P columns. FireDeleteInsert is meant
    ''' for the first line of a re-saved bill, so the old lines are cleared before new ones are
    ''' written. Later lines of the same bill pass False so earlier inserts are kept.
    ''' </summary>
    Public Function SaveShortBillTransactions(ByVal IsthisOutward As Boolean, ByVal FireDeleteInsert As Boolean,
                                              ByVal BILLTRANSID As Integer, ByVal SRNO As Integer,
                                              ByVal DESC1 As Object, ByVal DESC2 As Object,
                                              ByVal PCS As Object, ByVal QTY As Object,
                                              ByVal CUT As Object,
                                              ByVal RATE As Object,
                                              ByVal AMOUNT As Object,
                                              ByVal ITEMCODE As Integer, ByVal COMPANYID As Integer, ByVal MENU_TYPE As Integer,
                                              ByVal VOUCHER As Integer,
                                              ByVal BILLDT As Object, ByVal ITEM_PRINT_NAME As Object,
                                              ByVal ITEM_SCREEN_NAME As Object, ByVal REMARK As Object,
                                              ByVal OUT_BILL_ID As Object, ByVal IN_ITM_UID As Object,
                                              ByVal PER As Object, ByVal PARTY As Object, ByVal FOLDLESS As Object,
                                              ByVal DSUBLST As Object, ByVal ITCODE As Object, ByVal GROSSAMT As Object,
                                              ByRef TRNSID As String,
                                              ByVal DESG_DESC As Object,
                                              ByVal mysqlconn As MySqlConnection,
                                              Optional ByVal AL_DESC As String = "",
                                              Optional ByVal DISAMT As Double = 0.0,
                                              Optional ByVal DESIGN_IMG As String = "",
                                              Optional ByVal VATAMT As Double = 0.0,
                                              Optional ByVal VATPERCENTAGE As Double = 0.0,
                                              Optional ByVal AL_AC_ID As Integer = 0, Optional ByVal AL_ID As Integer = 0,
                                              Optional ByVal PARTY_ID As Integer = 0,
                                              Optional ByVal POST As String = "0", Optional ByVal KIND As String = "",
                                              Optional ByVal LOTNO As String = "",
                                              Optional ByVal DPCS As Integer = 0, Optional ByVal DQTY As Double = 0,
                                              Optional ByVal CONPCS As Integer = 0,
                                              Optional ByVal CONQTY As Double = 0,
                                              Optional ByVal MENU_TYPE_TEMP As Integer = 0,
                                              Optional ByVal PUR_VOUCHER As Integer = 0,
                                              Optional ByVal DATA_SAVING_TABLE As String = "btrans",
                                              Optional ByVal IGST_RATE As Double = 0D,
                                              Optional ByVal IGST_AMT As Double = 0D,
                                              Optional ByVal CGST_RATE As Double = 0D,
                                              Optional ByVal CGST_AMT As Double = 0D,
                                              Optional ByVal SGST_RATE As Double = 0D,
                                              Optional ByVal SGST_AMT As Double = 0D,
                                              Optional ByVal IGST_ALID As Integer = 0,
                                              Optional ByVal IGST_ACID As Integer = 0,
                                              Optional ByVal CGST_ALID As Double = 0D,
                                              Optional ByVal CGST_ACID As Integer = 0,
                                              Optional ByVal SGST_ALID As Integer = 0,
                                              Optional ByVal SGST_ACID As Integer = 0,
                                              Optional ByVal GST_SGR As Integer = 0,
                                              Optional ByVal ACC_VALUE As Double = 0D) As Boolean


        ' Stays False unless the insert succeeds. The Finally block reads it to decide on a
        ' rollback, including when the delete step jumps straight to EndSection.
        Dim RETURN_VALUE As Boolean = False

        Dim querystring As String = ""
        Dim QueryColumns As String = ""
        Dim QueryValues As String = ""
        Dim TmpTrnsId As String = ""

        Dim TblSchema As DataTable = New DataTable
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The delete always targets btrans and ctrans by billtransid, whatever
            ' DATA_SAVING_TABLE is. It leaves the transaction open so that the insert's commit
            ' makes the delete and the insert permanent together.
            If FireDeleteInsert = True Then
                querystring = "start transaction; delete from btrans where (billtransid=" & BILLTRANSID & ");" &
                              "delete from ctrans where (billtransid=" & BILLTRANSID & ");"
                ' If the delete fails, control leaves the Try block for EndSection. Finally still
                ' runs first, so a rollback is issued, the schema is disposed and False is
                ' returned.
                If Not _Services.ExecuteQuery(querystring, True, mysqlconn) Then GoTo EndSection
            End If

            ' The schema of the target table drives both the column list and the values. A
            ' differently named table with the same kind of columns can therefore be filled by the
            ' same code.
            TblSchema = _Services.GetSchema(DATA_SAVING_TABLE, mysqlconn.Database, mysqlconn).Tables(0)
            QueryColumns = "insert into `" & DATA_SAVING_TABLE & "` ("
            For Each r As Data.DataRow In TblSchema.Rows
                QueryColumns += "`" & r.Item("colname").ToString().ToUpper & "`,"
            Next
            QueryColumns = Mid(QueryColumns, 1, QueryColumns.Length - 1) & ") VALUES "

            QueryValues = "("
            ' Builds a fixed-width ID: the bill ID padded to 12 digits, a dot, then the serial
            ' number padded to 3 digits. For example, BILLTRANSID 45 and SRNO 7 give
            ' "000000000045.007". A serial number above 999 widens the last part.
            TmpTrnsId = Format(BILLTRANSID, Replace(Space(12), " ", "0")) & "." &
                        Format(SRNO, Replace(Space(3), " ", "0"))
            ' TRNSID is ByRef, so the caller receives the same ID that is written to TRNASID.
            TRNSID = TmpTrnsId

            For Each r As Data.DataRow In TblSchema.Rows
                Select Case r.Item("colname").ToString.ToUpper
                    Case "TRNASID" : QueryValues += GetValueToSave(r.Item("colname"), TmpTrnsId, TblSchema) & ","
                    Case "BILLTRANSID" : QueryValues += GetValueToSave(r.Item("colname"), BILLTRANSID, TblSchema) & ","
                    Case "SRNO" : QueryValues += GetValueToSave(r.Item("colname"), SRNO, TblSchema) & ","
                    Case "DESC1" : QueryValues += GetValueToSave(r.Item("colname"), DESC1, TblSchema) & ","
                    Case "DESC2" : QueryValues += GetValueToSave(r.Item("colname"), DESC2, TblSchema) & ","
                    Case "PCS" : QueryValues += GetValueToSave(r.Item("colname"), PCS, TblSchema) & ","
                    Case "QTY" : QueryValues += GetValueToSave(r.Item("colname"), QTY, TblSchema) & ","
                    ' Outward lines put pieces and quantity in SPCS and SQTY and zeros in PPCS and
                    ' PQTY; inward lines do the reverse. For example, an outward line with PCS 10
                    ' stores SPCS 10 and PPCS 0.
                    Case "PPCS"
                        If IsthisOutward = True Then
                            QueryValues += GetValueToSave(r.Item("colname"), 0, TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), PCS, TblSchema) & ","
                        End If
                    Case "PQTY"
                        If IsthisOutward = True Then
                            QueryValues += GetValueToSave(r.Item("colname"), 0, TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), QTY, TblSchema) & ","
                        End If
                    Case "SPCS"
                        If IsthisOutward = True Then
                            QueryValues += GetValueToSave(r.Item("colname"), PCS, TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), 0, TblSchema) & ","
                        End If
                    Case "SQTY"
                        If IsthisOutward = True Then
                            QueryValues += GetValueToSave(r.Item("colname"), QTY, TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), 0, TblSchema) & ","
                        End If
                    Case "CUT" : QueryValues += GetValueToSave(r.Item("colname"), CUT, TblSchema) & ","
                    ' RATE and ACITEMRATE both receive the same rate argument.
                    Case "RATE", "ACITEMRATE" : QueryValues += GetValueToSave(r.Item("colname"), RATE, TblSchema) & ","
                    Case "AMOUNT" : QueryValues += GetValueToSave(r.Item("colname"), AMOUNT, TblSchema) & ","
                    Case "ITEMCODE" : QueryValues += GetValueToSave(r.Item("colname"), ITEMCODE, TblSchema) & ","
                    Case "COMPANYID" : QueryValues += GetValueToSave(r.Item("colname"), COMPANYID, TblSchema) & ","
                    Case "MENU_TYPE" : QueryValues += GetValueToSave(r.Item("colname"), MENU_TYPE, TblSchema) & ","
                    Case "VOUCHER" : QueryValues += GetValueToSave(r.Item("colname"), VOUCHER, TblSchema) & ","
                    Case "BILLDT" : QueryValues += GetValueToSave(r.Item("colname"), BILLDT, TblSchema) & ","
                    Case "ITEM_PRINT_NAME" : QueryValues += GetValueToSave(r.Item("colname"), ITEM_PRINT_NAME, TblSchema) & ","
                    Case "ITEM_SCREEN_NAME" : QueryValues += GetValueToSave(r.Item("colname"), ITEM_SCREEN_NAME, TblSchema) & ","
                    Case "REMARK" : QueryValues += GetValueToSave(r.Item("colname"), REMARK, TblSchema) & ","
                    Case "IN_ITM_UID" : QueryValues += GetValueToSave(r.Item("colname"), IN_ITM_UID, TblSchema) & ","
                    Case "OUT_BILL_ID" : QueryValues += GetValueToSave(r.Item("colname"), OUT_BILL_ID, TblSchema) & ","
                    ' Only the first character of PER is kept. For example, "Mtr" is stored as
                    ' "M", and DBNull is also stored as "M".
                    Case "PER"
                        If Not IsDBNull(PER) Then
                            QueryValues += GetValueToSave(r.Item("colname"), Mid(PER, 1, 1), TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), "M", TblSchema) & ","
                        End If
                    Case "PARTY" : QueryValues += GetValueToSave(r.Item("colname"), PARTY, TblSchema) & ","
                    Case "FOLDLESS" : QueryValues += GetValueToSave(r.Item("colname"), FOLDLESS, TblSchema) & ","
                    Case "DSUBLST" : QueryValues += GetValueToSave(r.Item("colname"), DSUBLST, TblSchema) & ","
                    Case "ITCODE"
                        ' A DBNull item code is stored as a single space, not an empty string.
                        If Not IsDBNull(ITCODE) Then
                            QueryValues += GetValueToSave(r.Item("colname"), ITCODE, TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), " ", TblSchema) & ","
                        End If
                    Case "GROSSAMT" : QueryValues += GetValueToSave(r.Item("colname"), GROSSAMT, TblSchema) & ","

                    Case "AL_DESC" : QueryValues += GetValueToSave(r.Item("colname"), AL_DESC, TblSchema) & ","
                    Case "DISAMT" : QueryValues += GetValueToSave(r.Item("colname"), DISAMT, TblSchema) & ","
                    Case "DESIGN_IMG" : QueryValues += GetValueToSave(r.Item("colname"), DESIGN_IMG, TblSchema) & ","
                    Case "VATAMT" : QueryValues += GetValueToSave(r.Item("colname"), VATAMT, TblSchema) & ","
                    Case "VATPERCENTAGE" : QueryValues += GetValueToSave(r.Item("colname"), VATPERCENTAGE, TblSchema) & ","
                    Case "AL_AC_ID" : QueryValues += GetValueToSave(r.Item("colname"), AL_AC_ID, TblSchema) & ","
                    Case "AL_ID" : QueryValues += GetValueToSave(r.Item("colname"), AL_ID, TblSchema) & ","
                    Case "PARTY_ID" : QueryValues += GetValueToSave(r.Item("colname"), PARTY_ID, TblSchema) & ","
                    Case "KIND" : QueryValues += GetValueToSave(r.Item("colname"), KIND, TblSchema) & ","
                    Case "POST" : QueryValues += GetValueToSave(r.Item("colname"), POST, TblSchema) & ","
                    Case "DESG_DESC"
                        ' A DBNull design description becomes an empty string.
                        If IsDBNull(DESG_DESC) Then
                            QueryValues += GetValueToSave(r.Item("colname"), "", TblSchema) & ","
                        Else
                            QueryValues += GetValueToSave(r.Item("colname"), DESG_DESC, TblSchema) & ","
                        End If
                    Case "LOTNO" : QueryValues += GetValueToSave(r.Item("colname"), LOTNO, TblSchema) & ","
                    Case "DPCS" : QueryValues += GetValueToSave(r.Item("colname"), DPCS, TblSchema) & ","
                    Case "DQTY" : QueryValues += GetValueToSave(r.Item("colname"), DQTY, TblSchema) & ","
                    Case "CONPCS" : QueryValues += GetValueToSave(r.Item("colname"), CONPCS, TblSchema) & ","
                    Case "CONQTY" : QueryValues += GetValueToSave(r.Item("colname"), CONQTY, TblSchema) & ","
                    Case "MENU_TYPE_TEMP" : QueryValues += GetValueToSave(r.Item("colname"), MENU_TYPE_TEMP, TblSchema) & ","
                    Case "PUR_VOUCHER" : QueryValues += GetValueToSave(r.Item("colname"), PUR_VOUCHER, TblSchema) & ","

                    Case "IGST_RATE" : QueryValues += GetValueToSave(r.Item("colname"), IGST_RATE, TblSchema) & ","
                    Case "IGST_AMT" : QueryValues += GetValueToSave(r.Item("colname"), IGST_AMT, TblSchema) & ","
                    Case "CGST_RATE" : QueryValues += GetValueToSave(r.Item("colname"), CGST_RATE, TblSchema) & ","
                    Case "CGST_AMT" : QueryValues += GetValueToSave(r.Item("colname"), CGST_AMT, TblSchema) & ","
                    Case "SGST_RATE" : QueryValues += GetValueToSave(r.Item("colname"), SGST_RATE, TblSchema) & ","
                    Case "SGST_AMT" : QueryValues += GetValueToSave(r.Item("colname"), SGST_AMT, TblSchema) & ","
                    Case "IGST_ALID" : QueryValues += GetValueToSave(r.Item("colname"), IGST_ALID, TblSchema) & ","
                    Case "IGST_ACID" : QueryValues += GetValueToSave(r.Item("colname"), IGST_ACID, TblSchema) & ","
                    Case "CGST_ALID" : QueryValues += GetValueToSave(r.Item("colname"), CGST_ALID, TblSchema) & ","
                    Case "CGST_ACID" : QueryValues += GetValueToSave(r.Item("colname"), CGST_ACID, TblSchema) & ","
                    Case "SGST_ALID" : QueryValues += GetValueToSave(r.Item("colname"), SGST_ALID, TblSchema) & ","
                    Case "SGST_ACID" : QueryValues += GetValueToSave(r.Item("colname"), SGST_ACID, TblSchema) & ","
                    Case "GST_SGR" : QueryValues += GetValueToSave(r.Item("colname"), GST_SGR, TblSchema) & ","
                    Case "ACC_VALUE" : QueryValues += GetValueToSave(r.Item("colname"), ACC_VALUE, TblSchema) & ","

                    ' Columns with no Case, including any added to the table later, get
                    ' GetDefaultColumnValue's default for that column.
                    Case Else : QueryValues += GetDefaultColumnValue(r.Item("colname").ToString, TblSchema) & ","
                End Select
            Next

            ' Same trimming as the header insert: "(5,'A'," becomes "(5,'A'" then "(5,'A'),"+CR
            ' and finally "(5,'A'); ".
            QueryValues = Mid(QueryValues, 1, QueryValues.Length - 1)
            QueryValues += ")," & vbCr
            QueryValues = Mid(QueryValues, 1, QueryValues.Length - 2) & "; "
            ' The commit also completes the transaction opened by the delete when FireDeleteInsert
            ' is True. Without that flag, it ends whatever transaction is open on the connection.
            querystring = QueryColumns + vbCr + QueryValues + " commit; "
            ' The Boolean from ExecuteQuery becomes the method's result and drives the rollback
            ' check in Finally.
            RETURN_VALUE = _Services.ExecuteQuery(querystring, True, mysqlconn)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ' An exception while building or running the insert returns False after a warning box
            ' naming the method. With FireDeleteInsert set, the Finally block then rolls back the
            ' delete.
            RETURN_VALUE = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - SaveShortBillTransactions]" & ControlChars.NewLine &
                                        ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The old rows are deleted in the transaction that the insert commits, so a failed insert keeps them.
            If FireDeleteInsert AndAlso Not RETURN_VALUE Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            ' The schema table is released on every path, including the jump out of the Try block.
            TblSchema.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

' Reached after the Try block finishes normally and also by the jump taken when the delete query
' fails.
EndSection:
        ' Assigning to the function name sets the Boolean result returned to the caller.
        SaveShortBillTransactions = RETURN_VALUE
    End Function
#End Region
End Class 'DataSaver
