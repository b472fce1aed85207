' Inserts one row into the MySQL billmaster table, with the column list read from the table's
' schema at run time rather than fixed in code. The schema rows are walked twice in the same
' order: the first pass builds the backtick-quoted column list, and the second maps each column to
' a parameter, a looked-up value or a default. Before the value pass, it allocates any missing
' transaction ID, entry serial number and voucher number. The statement is sent as one INSERT
' followed by a commit on the caller's connection.
Imports GARRETRA.Common.Utils
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports GARRETRA.Common.DBService
Imports GARRETRA.Common.NotificationServices
Imports System.Math
Imports GARRETRA.Common.MySQLServices

Imports GARRETRA.Common.Logger
Imports DevExpress.XtraEditors
Imports System
Imports System.Windows
Imports GARRETRA.Common.DBServices

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Saves a bill header and returns the transaction ID written, or 0 if an exception was thrown.
    ''' pVoucherNo is ByRef, so the caller gets back the voucher number actually stored, whether it
    ''' was passed in, allocated or copied from the bill number. Many optional arguments only matter
    ''' if billmaster has a column of the matching name; a value whose column is absent is ignored.
    ''' </summary>
    Public Function SaveShortBillMaster(ByVal ptranid As Integer, ByRef pVoucherNo As Integer, ByVal pCoID As Integer, ByVal pMenuType As Integer, ByVal pmnuAcTransID As Integer, ByVal pAcTrnasID As Integer, ByVal pBill As String, ByVal pBillDate As Date, _
                                ByVal pTranporter As String, ByVal pLRNumber As Object, ByVal pLRDate As Object, ByVal pNoOfCases As String, ByVal pRemarks As Object, ByVal pNetAmount As Double, ByVal pUserID As Integer, ByVal pCreatedOn As Date, ByVal pDestination As String, ByVal pterms As String, ByVal ptot_pcs As Integer,
                                ByVal ptot_qty As Double, ByVal item As String, ByVal pGAMT As Double, ByVal pActualNet As Double, ByVal pDhara As String, ByVal pPayDays As Integer, ByVal pDueDate As Date, ByVal pBRKCHLNID As Integer, ByVal CHALLN As String, ByVal CHDT As Date, ByVal BROKERCODE As Integer, ByVal SIGNRECD As String, ByVal UPD As String, ByVal RECPAYAMOUNT As Double, ByVal RECD_DT As Date, ByVal EPTID As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal FixedVoucherNo As Boolean = False, Optional ByVal PACKING As Double = 0, Optional ByVal PATTI As Double = 0, Optional ByVal CHATTAI As Double = 0, Optional ByVal BARDAN As Double = 0, Optional ByVal BETHAN As Double = 0, Optional ByVal PLASTIC As Double = 0, Optional ByVal HAMALI As Double = 0, Optional ByVal MUKADAMI As Double = 0, Optional ByVal POSTAGE As Double = 0, Optional ByVal OTHERS As Double = 0, Optional ByVal FREIGHT As Double = 0, Optional ByVal CASENO As Object = "", Optional ByVal ALIAS_NAME As String = "", Optional ByVal ALIAS_ADD As String = "", Optional ByVal ALIAS_MOBILE As String = "", Optional ByVal ORDERDATE As Date = Nothing, Optional ByVal ORDERNO As String = "", Optional ByVal ORTIME As String = "", Optional ByVal VHNOBNO_SAME As Boolean = False, Optional RG_BILLNO As String = "", Optional ByVal TAXBLE_AMT As Double = 0.0, Optional ByVal IGST_AMT As Double = 0.0, Optional ByVal SALESMAN As String = "", Optional ByVal SCODE As Integer = 0, Optional DCNOTE As Double = 0) As Integer

        Dim retVal As Integer = 0
        Dim query As String = ""
        Dim mFields As String = ""
        Dim mvaluesToSave As String = ""
        Dim binID As Integer = 0
        ' Works on a copy so that a passed ID of 0 can be replaced with a newly allocated one. The
        ' copy is what gets written to TRNASID and returned.
        Dim ptranid_temp As Integer = ptranid
        Dim Schema As New DataTable
        Dim esr As Integer = 0
        ' This sum is written to EX_AL_TOTAL and covers ten charges, leaving FREIGHT out. For
        ' example, PACKING 10, HAMALI 5 and FREIGHT 20 give 15.
        Dim TOT_EXTRA_CHGS As Double = PACKING + PATTI + CHATTAI + BARDAN + BETHAN + PLASTIC + HAMALI + MUKADAMI + POSTAGE + OTHERS

        Try
            ' The wait cursor is restored in the Finally block, on success and on failure alike.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Call _Services.ExecuteQuery("flush query cache", mysqlconn)
            ' Each schema row's "colname" value drives both the column list and the value list.
            ' Because both passes iterate the same rows in the same order, the Nth value lines up
            ' with the Nth column.
            Schema = _Services.GetSchema("billmaster", mysqlconn.Database, mysqlconn).Tables(0)

            mFields = "INSERT INTO `billmaster` ("
            For Each dr As DataRow In Schema.Rows
                mFields += "`" + dr("colname").ToString.ToUpper() + "`,"
            Next

            ' Drops the trailing comma left by the loop. For example, "INSERT INTO `billmaster`
            ' (`A`,`B`," becomes "INSERT INTO `billmaster` (`A`,`B`) VALUES ".
            mFields = Mid(mFields, 1, mFields.Length - 1) + ") VALUES "

            mvaluesToSave = "("
            If ptranid_temp = 0 Then
                ' A new TRNASID comes from GetMaxNo over the whole table, with no filter, so it is
                ' not scoped by company or menu type.
                ptranid_temp = _Services.GetMaxNo("billmaster", "TRNASID", "", mysqlconn)
            End If

            ' esr is declared as 0 just above and nothing changes it, so this allocation runs on
            ' every call. The number comes from GetMaxNo filtered on this MenuType and CoID.
            If esr = 0 Then
                esr = _Services.GetMaxNo("billmaster", "ESRNO", "MenuType=" & pMenuType & " and CoID=" & pCoID, mysqlconn)
            End If

            ' The return value is fixed before the insert runs. Only the Catch block resets it to
            ' 0; the Boolean result of ExecuteQuery further down is not consulted.
            retVal = ptranid_temp

            ' When the voucher number must equal the bill number, Val reads the leading numeric
            ' part of pBill. For example, "45/B" gives 45 and "B45" gives 0. Any voucher number
            ' passed in is overwritten.
            If VHNOBNO_SAME Then
                pVoucherNo = Val(pBill)
            Else
                If pVoucherNo = 0 Then
                    ' A voucher number is allocated only when the caller passed 0, scoped like
                    ' ESRNO by MenuType and CoID. A non-zero value passed in is stored unchanged.
                    pVoucherNo = _Services.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & pMenuType & " and CoID=" & pCoID, mysqlconn)
                End If
            End If

            ' Second pass over the schema, in the same order as the column list. Each branch
            ' appends one formatted value and a comma.
            For Each dr As DataRow In Schema.Rows
                Select Case dr("colname").ToString.ToUpper
                    Case "TRNASID"
                        mvaluesToSave += GetValueToSave(dr("colname"), ptranid_temp, Schema) + ","
                    Case "VOUCHERNO"
                        mvaluesToSave += GetValueToSave(dr("colname"), pVoucherNo, Schema) + ","
                    Case "COID"
                        mvaluesToSave += GetValueToSave(dr("colname"), pCoID, Schema) + ","
                    Case "MENUTYPE"
                        mvaluesToSave += GetValueToSave(dr("colname"), pMenuType, Schema) + ","
                    Case "MNUACTRANSID"
                        mvaluesToSave += GetValueToSave(dr("colname"), pmnuAcTransID, Schema) + ","
                    Case "ACTRNASID"
                        mvaluesToSave += GetValueToSave(dr("colname"), pAcTrnasID, Schema) + ","
                    Case "GCODE" ' account party group
                        ' GCODE is not passed in; it is looked up from the account ID with a
                        ' separate query on the same connection.
                        mvaluesToSave += GetValueToSave(dr("colname"), _Services.GetAccountPartyGroupID(pAcTrnasID, mysqlconn), Schema) + ","
                    Case "BILL"
                        mvaluesToSave += GetValueToSave(dr("colname"), pBill, Schema) + ","
                    Case "BILLNO"
                        ' BILL stores pBill as given, while BILLNO stores what
                        ' GetNumPartFromString extracts from the same string.
                        mvaluesToSave += GetValueToSave(dr("colname"), GetNumPartFromString(pBill), Schema) + ","
                    Case "CHALLN"
                        mvaluesToSave += GetValueToSave(dr("colname"), CHALLN, Schema) + ","
                    Case "CHDT"
                        mvaluesToSave += GetValueToSave(dr("colname"), CHDT, Schema) + ","
                    Case "BILLDATE"
                        mvaluesToSave += GetValueToSave(dr("colname"), pBillDate, Schema) + ","
                    Case "TRANPORTRCODE"
                        mvaluesToSave += GetValueToSave(dr("colname"), GetTransporterCode(pTranporter, mysqlconn), Schema) + ","
                    Case "LRNUMBER"
                        ' A DBNull transport reference number is stored as an empty string rather
                        ' than passed through. REMARKS and CASENO below follow the same rule.
                        If IsDBNull(pLRNumber) Then
                            mvaluesToSave += GetValueToSave(dr("colname"), "", Schema) + ","
                        Else
                            mvaluesToSave += GetValueToSave(dr("colname"), pLRNumber, Schema) + ","
                        End If
                    Case "LRDATE"
                        If IsDBNull(pLRDate) Then
                            ' A DBNull LR date is replaced by the fixed date string shown, which
                            ' GetValueToSave then formats for the column.
                            mvaluesToSave += GetValueToSave(dr("colname"), "26/05/1979", Schema) + ","
                        Else
                            mvaluesToSave += GetValueToSave(dr("colname"), pLRDate, Schema) + ","
                        End If
                    Case "NOOFCASES"
                        mvaluesToSave += GetValueToSave(dr("colname"), pNoOfCases, Schema) + ","
                    Case "REMARKS"
                        If IsDBNull(pRemarks) Then
                            mvaluesToSave += GetValueToSave(dr("colname"), "", Schema) + ","
                        Else
                            mvaluesToSave += GetValueToSave(dr("colname"), pRemarks, Schema) + ","
                        End If
                    Case "NETAMOUNT"
                        mvaluesToSave += GetValueToSave(dr("colname"), pNetAmount, Schema) + ","
                    Case "ACTUALNETAMOUNT"
                        mvaluesToSave += GetValueToSave(dr("colname"), pActualNet, Schema) + ","
                    Case "GAMT"
                        mvaluesToSave += GetValueToSave(dr("colname"), pGAMT, Schema) + ","
                    Case "ACT_RECAMT"
                        ' ACT_RECAMT receives the net amount, not pActualNet. pActualNet goes only
                        ' to ACTUALNETAMOUNT.
                        mvaluesToSave += GetValueToSave(dr("colname"), pNetAmount, Schema) + ","
                    Case "DESTINATION"
                        mvaluesToSave += GetValueToSave(dr("colname"), pDestination, Schema) + ","
                    Case "TERMS"
                        mvaluesToSave += GetValueToSave(dr("colname"), pterms, Schema) + ","
                    Case "TOT_PCS"
                        mvaluesToSave += GetValueToSave(dr("colname"), ptot_pcs, Schema) + ","
                    Case "TOT_QTY"
                        mvaluesToSave += GetValueToSave(dr("colname"), ptot_qty, Schema) + ","
                    Case "LOTNO"
                        mvaluesToSave += GetValueToSave(dr("colname"), item, Schema) + ","
                    Case "CREATEDON"
                        mvaluesToSave += GetValueToSave(dr("colname"), pCreatedOn, Schema) + ","
                    Case "USERID"
                        mvaluesToSave += GetValueToSave(dr("colname"), pUserID, Schema) + ","
                    Case "UPD"
                        mvaluesToSave += GetValueToSave(dr("colname"), UPD, Schema) + ","
                    Case "PAYDAYS"
                        mvaluesToSave += GetValueToSave(dr("colname"), pPayDays, Schema) + ","
                    Case "DHARA"
                        mvaluesToSave += GetValueToSave(dr("colname"), pDhara, Schema) + ","
                    Case "DUEDATE"
                        mvaluesToSave += GetValueToSave(dr("colname"), pDueDate, Schema) + ","
                    Case "BRKCHLNID"
                        mvaluesToSave += GetValueToSave(dr("colname"), pBRKCHLNID, Schema) + ","
                    Case "BROKERCODE"
                        mvaluesToSave += GetValueToSave(dr("colname"), BROKERCODE, Schema) + ","
                    Case "ESRNO"
                        mvaluesToSave += GetValueToSave(dr("colname"), esr, Schema) + ","
                    Case "SIGNRECD"
                        mvaluesToSave += GetValueToSave(dr("colname"), SIGNRECD, Schema) + ","
                    Case "FREIGHT"
                        mvaluesToSave += GetValueToSave(dr("colname"), FREIGHT, Schema) + ","
                    Case "PACKING"
                        mvaluesToSave += GetValueToSave(dr("colname"), PACKING, Schema) + ","
                    Case "PATTI"
                        mvaluesToSave += GetValueToSave(dr("colname"), PATTI, Schema) + ","
                    Case "CHATTAI"
                        mvaluesToSave += GetValueToSave(dr("colname"), CHATTAI, Schema) + ","
                    Case "BARDAN"
                        mvaluesToSave += GetValueToSave(dr("colname"), BARDAN, Schema) + ","
                    Case "BETHAN"
                        mvaluesToSave += GetValueToSave(dr("colname"), BETHAN, Schema) + ","
                    Case "PLASTIC"
                        mvaluesToSave += GetValueToSave(dr("colname"), PLASTIC, Schema) + ","
                    Case "HAMALI"
                        mvaluesToSave += GetValueToSave(dr("colname"), HAMALI, Schema) + ","
                    Case "MUKADAMI"
                        mvaluesToSave += GetValueToSave(dr("colname"), MUKADAMI, Schema) + ","
                    Case "POSTAGE"
                        mvaluesToSave += GetValueToSave(dr("colname"), POSTAGE, Schema) + ","
                    Case "OTHERS"
                        mvaluesToSave += GetValueToSave(dr("colname"), OTHERS, Schema) + ","
                    Case "EX_AL_TOTAL"
                        ' Stores the ten-charge total computed at the top of the method, which
                        ' excludes FREIGHT.
                        mvaluesToSave += GetValueToSave(dr("colname"), TOT_EXTRA_CHGS, Schema) + ","
                    Case "RECPAYAMOUNT"
                        mvaluesToSave += GetValueToSave(dr("colname"), RECPAYAMOUNT, Schema) + ","
                    Case "RECD_DT"
                        mvaluesToSave += GetValueToSave(dr("colname"), RECD_DT, Schema) + ","
                    Case "SALESMAN"
                        mvaluesToSave += GetValueToSave(dr("colname"), SALESMAN, Schema) + ","
                    Case "SCODE"
                        mvaluesToSave += GetValueToSave(dr("colname"), SCODE, Schema) + ","
                    Case "CASENO"
                        If IsDBNull(CASENO) Then
                            mvaluesToSave += GetValueToSave(dr("colname"), "", Schema) + ","
                        Else
                            mvaluesToSave += GetValueToSave(dr("colname"), CASENO, Schema) + ","
                        End If
                    Case "ALIAS"
                        mvaluesToSave += GetValueToSave(dr("colname"), ALIAS_NAME, Schema) + ","
                    Case "ALIAS_ADD"
                        mvaluesToSave += GetValueToSave(dr("colname"), ALIAS_ADD, Schema) + ","
                    Case "ALIAS_MOBILE"
                        mvaluesToSave += GetValueToSave(dr("colname"), ALIAS_MOBILE, Schema) + ","
                    Case "ORDERDATE"
                        ' For a Date, Nothing equals Date.MinValue. An ORDERDATE left at its
                        ' optional default therefore takes the fixed date string instead.
                        If ORDERDATE = Nothing Then
                            mvaluesToSave += GetValueToSave(dr("colname"), "26/05/1979", Schema) + ","
                        Else
                            mvaluesToSave += GetValueToSave(dr("colname"), ORDERDATE, Schema) + ","
                        End If
                    Case "ORDERNO"
                        mvaluesToSave += GetValueToSave(dr("colname"), ORDERNO, Schema) + ","
                    Case "ORTIME"
                        mvaluesToSave += GetValueToSave(dr("colname"), ORTIME, Schema) + ","
                    Case "RG_BILLNO"
                        mvaluesToSave += GetValueToSave(dr("colname"), RG_BILLNO, Schema) + ","
                    Case "TAXBLE_AMT"
                        mvaluesToSave += GetValueToSave(dr("colname"), TAXBLE_AMT, Schema) + ","
                    Case "IGST_AMT"
                        mvaluesToSave += GetValueToSave(dr("colname"), IGST_AMT, Schema) + ","
                    Case "DCNOTE"
                        mvaluesToSave += GetValueToSave(dr("colname"), DCNOTE, Schema) + ","
                    Case "EPTID"
                        mvaluesToSave += GetValueToSave(dr("colname"), EPTID, Schema) + ","

                    Case "RMVTIME"
                        ' The removal time is the current local time as text, in a 12-hour clock
                        ' with an AM/PM marker, for example "05/03/2024 02:07:09 PM".
                        mvaluesToSave += GetValueToSave(dr("colname"), Now.ToString("dd/MM/yyyy hh:mm:ss tt"), Schema) + ","

                    Case Else
                        ' Any column without a Case gets the default value from
                        ' GetDefaultColumnValue. A column newly added to billmaster is therefore
                        ' still inserted, but it needs its own Case here to receive a real value.
                        mvaluesToSave += GetDefaultColumnValue(dr("colname").ToString(), Schema) + ","
                End Select
            Next

            ' Removes the last comma, then appends "),"+CR and cuts the final two characters to
            ' end with ";". For example, "(1,'A'," becomes "(1,'A'" then "(1,'A'),"+CR and finally
            ' "(1,'A');".
            mvaluesToSave = Mid(mvaluesToSave, 1, mvaluesToSave.Length - 1)
            mvaluesToSave += ")," + vbCr
            mvaluesToSave = Mid(mvaluesToSave, 1, mvaluesToSave.Length - 2) + ";"

            ' The trailing commit ends any transaction open on this connection. Rows written
            ' earlier on it inside an open transaction become permanent together with this insert.
            query = mFields + vbCr + mvaluesToSave + " commit;"
            Call _Services.ExecuteQuery(query, True, mysqlconn)
            ' Lets the Windows Forms message loop process pending UI messages after the database
            ' round trip.
            Call Application.DoEvents()

        Catch ex As Exception
            ' Any exception during schema reading, allocation or the insert makes the method
            ' return 0, after a warning box naming the method.
            retVal = 0
            XtraMessageBox.Show("[DataSaver - SaveShortBillMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The schema table is disposed whether or not the insert succeeded.
            Schema.Dispose()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return retVal
    End Function

End Class
