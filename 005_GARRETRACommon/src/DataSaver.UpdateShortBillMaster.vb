' Rewrites one existing billmaster row, picked by trnasid, from the values passed in by the
' caller. The method reads the table's column list from the connection's current database and
' walks it row by row. For each column it recognises, it appends a backticked `NAME`=value pair
' built by GetValueToSave. Unrecognised columns are left out, so their stored values stay. A
' single UPDATE with a commit is then run, and the method returns pbillid on success or 0 on any
' failure, with errors shown in a message box.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports GARRETRA.Core.Session
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Interface
Imports Newtonsoft.Json

Partial Public Class DataSaver
    Inherits DtaSaverDispose
    ''' <summary>
    ''' Arguments reach their columns through the Select Case below, not by position, so adding a
    ''' column means adding both a parameter and a Case. Optional arguments left out are still
    ''' written, as 0, an empty string, or Date.MinValue for ORDERDATE, which overwrites whatever
    ''' the row held.
    ''' </summary>
    Function UpdateShortBillMaster(ByVal pbillid As Integer, ByVal pVoucherNo As Integer, ByVal pCoID As Integer, ByVal pmnuAcTransID As Integer, ByVal pAcTrnasID As Integer, ByVal pBill As String, ByVal pBillDate As DateTime, ByVal pTranporter As String, _
                            ByVal pLRNumber As String, ByVal pLRDate As DateTime, ByVal pNoOfCases As String, ByVal pRemarks As String, ByVal pNetAmount As Double, ByVal pDestination As String, ByVal pterms As String, ByVal ptot_pcs As Integer, ByVal ptot_qty As Double, ByVal item As String, ByVal pGAMT As Double, ByVal pActualNet As Double, _
                            ByVal pDhara As String, ByVal pPayDays As Integer, ByVal pDueDate As DateTime, ByVal pUpdatedOn As DateTime, ByVal pBRKCHLNID As Integer, ByVal signrecd As String, ByVal EPTID As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal PACKING As Double = 0.0, Optional ByVal PATTI As Double = 0.0, Optional ByVal CHATTAI As Double = 0.0, Optional ByVal BARDAN As Double = 0.0, Optional ByVal BETHAN As Double = 0.0, Optional ByVal PLASTIC As Double = 0.0, Optional ByVal HAMALI As Double = 0.0, Optional ByVal MUKADAMI As Double = 0.0, Optional ByVal POSTAGE As Double = 0.0, Optional ByVal OTHERS As Double = 0.0, Optional ByVal FREIGHT As Double = 0.0, Optional ByVal ALIAS_NAME As String = "", Optional ByVal ALIAS_ADD As String = "", Optional ByVal ALIAS_MOBILE As String = "", Optional ByVal ORDERDATE As Date = Nothing, Optional ByVal ORDERNO As String = "", Optional ByVal ORTIME As String = "", Optional ByVal TAXBLE_AMT As Double = 0.0, Optional ByVal IGST_AMT As Double = 0.0, Optional ByVal RECPAYAMOUNT As Double = 0.0, Optional ByVal SALESMAN As String = "", Optional ByVal SCODE As Integer = 0, Optional ByVal DCNOTE As Double = 0.0) As Integer

        ' The result starts as pbillid and every failure path sets it to 0, so 0 reads as failure
        ' only when the caller's id is non-zero.
        Dim lngRVal As Integer = pbillid
        Dim strQry As String = "" : Dim strQryField As String = ""
        Dim pdt As New DataTable
        ' EX_AL_TOTAL is always written as the sum of these ten charges. For example, PACKING 10
        ' and HAMALI 5 with the rest at 0 give 15.
        Dim tot_expense As Double = PACKING + PATTI + CHATTAI + BARDAN + BETHAN + PLASTIC + HAMALI + MUKADAMI + POSTAGE + OTHERS

        Try
            ' The wait cursor is put back in Finally, so it is restored even when an exception is
            ' thrown.
            Cursor.Current = Cursors.WaitCursor
            ' This runs before the schema read, and its return value is ignored, so a failure here
            ' does not stop the update.
            _Services.ExecuteQuery("flush query cache", mysqlconn)
            ' The SET list follows the order of these schema rows, and each row's column name is
            ' read from its "colname" field. The schema table is also passed to every
            ' GetValueToSave call.
            pdt = _Services.GetSchema("billmaster", mysqlconn.Database, mysqlconn).Tables(0)
            strQryField = "UPDATE `billmaster` SET "
            ' Columns with no Case, TRNASID among them, never enter the SET list. A Case whose
            ' column is missing from the schema is simply never reached, so that argument is
            ' dropped without error.
            For Each pDRow As DataRow In pdt.Rows
                ' Names are compared upper-cased, so the match ignores the case used in the
                ' schema. They are also written back upper-cased inside backticks.
                Select Case (pDRow("colname").ToString.ToUpper)
                    Case "VOUCHERNO"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pVoucherNo, pdt) & ","
                    Case "COID"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pCoID, pdt) & ","
                    Case "MNUACTRANSID"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pmnuAcTransID, pdt) & ","
                    Case "ACTRNASID"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pAcTrnasID, pdt) & ","


                    Case "BILL"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pBill, pdt) & ","
                    Case "BILLNO"
                        ' BILLNO is derived from the same pBill text that BILL stores whole,
                        ' passed through GetNumPartFromString. The two columns therefore cannot be
                        ' set independently.
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), GetNumPartFromString(pBill), pdt) & ","
                    Case "BILLDATE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pBillDate, pdt) & ","
                    Case "LRNUMBER"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pLRNumber, pdt) & ","
                    Case "LRDATE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pLRDate, pdt) & ","
                    Case "NOOFCASES"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pNoOfCases, pdt) & ","

                    Case "REMARKS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pRemarks, pdt) & ","

                    Case "NETAMOUNT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pNetAmount, pdt) & ","

                    Case "DESTINATION"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pDestination, pdt) & ","
                    Case "TERMS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pterms, pdt) & ","
                    Case "TOT_PCS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ptot_pcs, pdt) & ","
                    Case "TOT_QTY"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ptot_qty, pdt) & ","
                    Case "LOTNO"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), item, pdt) & ","
                    Case "TRANPORTRCODE"
                        ' The transporter name is turned into a code by a lookup on the same
                        ' connection, in the middle of building the query. That adds one more
                        ' database call per update.
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), GetTransporterCode(pTranporter, mysqlconn), pdt) & ","

                    Case "ACTUALNETAMOUNT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pActualNet, pdt) & ","
                    Case "ACT_RECAMT"
                        ' ACT_RECAMT receives the same pNetAmount as NETAMOUNT, not pActualNet.
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pNetAmount, pdt) & ","
                    Case "GAMT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pGAMT, pdt) & ","

                    Case "PAYDAYS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pPayDays, pdt) & ","
                    Case "DHARA"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pDhara, pdt) & ","
                    Case "DUEDATE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pDueDate, pdt) & ","

                    Case "UPDATEDON"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pUpdatedOn, pdt) & ","

                    Case "BRKCHLNID"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), pBRKCHLNID, pdt) & ","
                    Case "SIGNRECD"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), signrecd, pdt) & ","
                    Case "PACKING"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), PACKING, pdt) & ","
                    Case "PATTI"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), PATTI, pdt) & ","
                    Case "CHATTAI"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), CHATTAI, pdt) & ","
                    Case "BARDAN"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), BARDAN, pdt) & ","
                    Case "BETHAN"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), BETHAN, pdt) & ","
                    Case "PLASTIC"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), PLASTIC, pdt) & ","
                    Case "HAMALI"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), HAMALI, pdt) & ","
                    Case "MUKADAMI"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), MUKADAMI, pdt) & ","
                    Case "POSTAGE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), POSTAGE, pdt) & ","
                    Case "OTHERS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), OTHERS, pdt) & ","
                    Case "EX_AL_TOTAL"
                        ' The caller cannot set EX_AL_TOTAL directly; it always gets the
                        ' tot_expense computed at the top.
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), tot_expense, pdt) & ","
                    Case "ALIAS"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ALIAS_NAME, pdt) & ","
                    Case "ALIAS_ADD"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ALIAS_ADD, pdt) & ","
                    Case "ALIAS_MOBILE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ALIAS_MOBILE, pdt) & ","
                    Case "ORDERDATE"
                        ' When ORDERDATE is omitted it is Nothing, which Visual Basic treats as
                        ' Date.MinValue. In that case the fixed date literal below is passed to
                        ' GetValueToSave as a String rather than as a Date.
                        If ORDERDATE = Date.MinValue Then
                            strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), "26/05/1979", pdt) & ","
                        Else
                            strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ORDERDATE, pdt) & ","
                        End If
                    Case "ORDERNO"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ORDERNO, pdt) & ","
                    Case "ORTIME"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), ORTIME, pdt) & ","
                    Case "TAXBLE_AMT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), TAXBLE_AMT, pdt) & ","
                    Case "IGST_AMT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), IGST_AMT, pdt) & ","
                    Case "RECPAYAMOUNT"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), RECPAYAMOUNT, pdt) & ","
                    Case "SALESMAN"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), SALESMAN, pdt) & ","
                    Case "SCODE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), SCODE, pdt) & ","
                    Case "DCNOTE"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), DCNOTE, pdt) & ","
                    Case "EPTID"
                        strQryField += "`" & pDRow("colname").ToString.ToUpper & "`=" & GetValueToSave(pDRow("colname"), EPTID, pdt) & ","
                End Select
            Next
            ' This drops the comma after the last pair. If no schema column matched any Case, only
            ' the SET keyword would remain and the statement would be invalid.
            strQryField = Mid(strQryField, 1, strQryField.Length - 1)
            ' The row is matched by trnasid alone, with no voucher, company or menu type filter.
            ' The appended commit makes the update permanent within this one call.
            strQry = strQryField & " where (trnasid=" & pbillid.ToString & "); commit;"
            ' A False from ExecuteQuery turns the result into 0, just as an exception does. The
            ' row may then keep its old values.
            If _Services.ExecuteQuery(strQry, True, mysqlconn) = False Then lngRVal = 0
            ' DoEvents lets the form handle pending messages before the cursor is reset and the
            ' method returns.
            Application.DoEvents()
        Catch ex As Exception
            lngRVal = 0
            ' The message carries the class and method name, and the error is reported only as a 0
            ' return, not re-thrown.
            XtraMessageBox.Show("[DataSaver - UpdateShortBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The schema table is released on every path, including after an exception.
            pdt.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return lngRVal
    End Function

End Class
