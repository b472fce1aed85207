' Writes diagnosis slips, their test lines, and receipt or payment entries into the diagnosis,
' diagtrans and recdtrn tables. Each method follows the same steps: optionally delete the rows
' being replaced, take new IDs from GetMaxNo, and read the table layout with _Services.GetSchema.
' It then emits one INSERT whose column and value lists come from the same schema rows in order,
' with unlisted columns filled by GetDefaultColumnValue. SaveDiagnosisSlip returns the slip's
' TRNASID, which SaveTestItemTransactions takes as DIAGSLPID to attach test lines to that slip.
' Failures are reported in a message box and returned as 0 or False.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Options.Interface
Imports GARRETRA.Core
Imports GARRETRA.Common.DataSaver.Customer
Imports DevExpress.XtraGrid.Views.Base
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Users.Manager

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Saves one diagnosis slip and returns its TRNASID, or 0 when the delete, the insert or
    ''' anything else fails. A nonzero TRNASID rewrites the slip under the same ID with the SLIPNO
    ''' given. Zero creates a new slip, and the fresh slip number is handed back through the ByRef
    ''' SLIPNO.
    ''' </summary>
    Public Function SaveDiagnosisSlip(ByVal TRNASID As Integer, ByRef SLIPNO As Integer, ByVal SLIPDT As String, ByVal CRDID As Integer, ByVal AMOUNT As Double, ByVal DISGNOID As Integer, ByVal COID As Integer, ByVal BOOKID As Integer, ByVal USERID As Integer, ByVal CANCEL As String, ByVal FOC As String, ByVal mysqlconn As MySqlConnection) As Long
        Dim strQuery As String = ""
        Dim tempdtTrnsSchema As New DataTable 'storres the schema of the table for which insert statement is being generated
        Dim InsStat As String = "", InsStatVal As String = "" 'Build Insert Statement and insert stattement with values
        Dim tmpField As DataRow
        Try
            ' An Integer used as a condition is True for any nonzero value, so a negative ID also
            ' takes the delete path.
            If TRNASID Then
                ' The delete commits on its own, before the insert is built. If a later step
                ' fails, the method returns 0 with the previous row already removed.
                strQuery = "delete from diagnosis where (trnasid=" & TRNASID & ");commit;"
                If _commonfnc.ExecuteQry(strQuery, mysqlconn) = False Then
                    Return 0
                End If
            Else
                TRNASID = _Services.GetMaxNo("diagnosis", "trnasid", "", mysqlconn)
                ' The slip number comes from _commonfnc.GetMaxNo, a different helper from the one
                ' that supplies TRNASID.
                SLIPNO = _commonfnc.GetMaxNo("diagnosis", "slipno", mysqlconn, "")
            End If
            tempdtTrnsSchema = _Services.GetSchema("diagnosis", mysqlconn.Database, mysqlconn).Tables(0)
            InsStat = "insert into `diagnosis` ("
            For Each tmpField In tempdtTrnsSchema.Rows
                InsStat &= "`" & tmpField("colname").ToString.ToLower & "`,"
            Next
            InsStat = Mid(InsStat, 1, InsStat.Length - 1) & ") values ("

            ' Values are emitted in the same schema order as the column list above, so position n
            ' of the value list fills column n.
            For Each tmpField In tempdtTrnsSchema.Rows
                Select Case tmpField("colname").ToString.ToUpper
                    Case "TRNASID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), TRNASID, tempdtTrnsSchema) & ","
                    Case "SLIPNO"
                        InsStatVal &= GetValueToSave(tmpField("colname"), SLIPNO, tempdtTrnsSchema) & ","
                    Case "SLIPDT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), SLIPDT, tempdtTrnsSchema) & ","
                    Case "CRDID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), CRDID, tempdtTrnsSchema) & ","
                    Case "AMOUNT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), AMOUNT, tempdtTrnsSchema) & ","
                    Case "DISGNOID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), DISGNOID, tempdtTrnsSchema) & ","
                    Case "COID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), COID, tempdtTrnsSchema) & ","
                    Case "BOOKID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), BOOKID, tempdtTrnsSchema) & ","
                    Case "USERID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), USERID, tempdtTrnsSchema) & ","
                    Case "CANCEL"
                        InsStatVal &= GetValueToSave(tmpField("colname"), CANCEL, tempdtTrnsSchema) & ","
                    Case "FOC"
                        InsStatVal &= GetValueToSave(tmpField("colname"), FOC, tempdtTrnsSchema) & ","
                    Case Else 'Other fields get their default value
                        InsStatVal &= GetDefaultColumnValue(tmpField("colname").ToString, tempdtTrnsSchema) & ","
                End Select
            Next
            ' Mid drops the trailing comma and the batch ends with its own commit.
            InsStatVal = Mid(InsStatVal, 1, InsStatVal.Length - 1) & "); commit;"
            strQuery = InsStat & vbCr _
                                & InsStatVal
            ' Only the returned ID signals failure; the ByRef SLIPNO keeps the number already
            ' generated.
            If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then TRNASID = 0
        Catch ex As Exception
            TRNASID = 0
            XtraMessageBox.Show("[DataSaver : SaveDiagnosisSlip]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return TRNASID
    End Function

    ''' <summary>
    ''' Inserts one diagtrans line that links test DIAGID to the slip DIAGSLPID and returns True
    ''' when the insert ran. With DeleteInsert, every existing line of that slip is deleted first.
    ''' When several lines are saved in turn, passing True on a later call removes the lines written
    ''' by the earlier calls.
    ''' </summary>
    Public Function SaveTestItemTransactions(ByVal DIAGSLPID As Integer, ByVal DISGNOID As Integer, ByVal DIAGID As Integer, ByVal AMOUNT As Double, DeleteInsert As Boolean, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim strQuery As String = ""
        Dim tempdtTrnsSchema As New DataTable 'storres the schema of the table for which insert statement is being generated
        Dim InsStat As String = "", InsStatVal As String = "" 'Build Insert Statement and insert stattement with values
        Dim tmpField As DataRow
        Dim TRNASID As Integer = 0, Resp As Boolean = False 'The ID created by this function
        Try
            ' The new line's ID is fetched before the delete and plays no part in choosing which
            ' rows are removed.
            TRNASID = _Services.GetMaxNo("diagtrans", "trnasid", "", mysqlconn)
            If DeleteInsert Then
                strQuery = "delete from diagtrans where (diagslpid=" & DIAGSLPID & "); commit;"
                ' If the delete fails, Exit Function leaves without inserting, and the result is
                ' False, the default of the function's Boolean return.
                If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then Exit Function
            End If
            tempdtTrnsSchema = _Services.GetSchema("diagtrans", mysqlconn.Database, mysqlconn).Tables(0)
            InsStat = "insert into `diagtrans` ("
            For Each tmpField In tempdtTrnsSchema.Rows
                InsStat &= "`" & tmpField("colname").ToString.ToLower & "`,"
            Next
            InsStat = Mid(InsStat, 1, InsStat.Length - 1) & ") values ("
            For Each tmpField In tempdtTrnsSchema.Rows
                Select Case tmpField("colname").ToString.ToUpper
                    Case "TRNASID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), TRNASID, tempdtTrnsSchema) & ","
                    Case "DIAGSLPID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), DIAGSLPID, tempdtTrnsSchema) & ","
                    Case "DISGNOID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), DISGNOID, tempdtTrnsSchema) & ","
                    Case "DIAGID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), DIAGID, tempdtTrnsSchema) & ","
                    Case "AMOUNT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), AMOUNT, tempdtTrnsSchema) & ","
                    Case Else 'Other fields get their default value
                        InsStatVal &= GetDefaultColumnValue(tmpField("colname").ToString, tempdtTrnsSchema) & ","
                End Select
            Next
            InsStatVal = Mid(InsStatVal, 1, InsStatVal.Length - 1) & "); commit;"
            strQuery = InsStat & vbCr _
                                & InsStatVal
            ' Resp becomes True only when ExecuteQuery reports success; an exception leaves it
            ' False.
            Resp = _Services.ExecuteQuery(strQuery, True, mysqlconn)
        Catch ex As Exception
            Resp = False
            XtraMessageBox.Show("[DataSaver : SaveTestItemTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return Resp
    End Function
    ''' <summary>
    ''' Saves one recdtrn receipt or payment row and returns its TRNASID, or 0 on failure. With
    ''' GenerateVoucher, a new VOUCHERNO is drawn and returned through the ByRef argument. That
    ''' number is also written into the SLIPNO and SLIP columns in place of the SLIPNO and SLIP
    ''' arguments.
    ''' </summary>
    Public Function SaveReceiptPayment(ByVal TRNASID As Integer, ByRef VOUCHERNO As Integer, ByVal SLIPNO As Object, ByVal MNUTYPE As Integer, ByVal mnuAcTransID As Integer,
                                       ByVal AcTransID As Integer, ByVal GCODE As Integer, ByVal COMPANYID As Integer, ByVal TRANSDATE As Object, ByVal PARTENTRY As Object, ByVal USERID As Integer,
                                       ByVal AMOUNT As Double, ByVal REMARKS As Object, ByVal SLIP As Object, ByVal BANK As Object, ByVal BNO As Object, ByVal CHQ_NO As Object, ByVal CHQ_DT As Object, ByVal ROW_ID As Integer, ByVal CLG_DT As Object, ByVal ACALIAS As Object, ByVal mysqlconn As MySqlConnection, ByVal IsThisReceipt As Boolean, Optional DeleteInsert As Boolean = False, Optional ByVal GenerateVoucher As Boolean = False) As Long

        Dim strQuery As String = ""
        Dim tempdtTrnsSchema As New DataTable 'storres the schema of the table for which insert statement is being generated
        Dim InsStat As String = "", InsStatVal As String = "" 'Build Insert Statement and insert stattement with values
        Dim tmpField As DataRow
        Try
            ' Both branches run the same delete, so it happens when DeleteInsert is set or when an
            ' existing TRNASID is given, and it commits before the insert. With DeleteInsert True
            ' and TRNASID 0, the delete targets TrnasID=0 and a new ID is then taken below.
            If DeleteInsert Then
                strQuery = "delete from recdtrn where (TrnasID=" & TRNASID & "); commit;"
                If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then Return 0
            ElseIf TRNASID > 0 Then
                strQuery = "delete from recdtrn where (TrnasID=" & TRNASID & "); commit;"
                If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then Return 0
            End If
            If TRNASID = 0 Then
                TRNASID = _Services.GetMaxNo("recdtrn", "TRNASID", "", mysqlconn)
            End If
            If GenerateVoucher Then
                ' The filter passed to GetMaxNo limits it to rows of this company and menu type;
                ' e.g. COMPANYID 3 and MNUTYPE 2 give "CompanyID=3 and mnuType=2".
                VOUCHERNO = _Services.GetMaxNo("recdtrn", "VoucherNo", "CompanyID=" & COMPANYID & " and mnuType=" & MNUTYPE, mysqlconn)
            End If
            tempdtTrnsSchema = _Services.GetSchema("recdtrn", mysqlconn.Database, mysqlconn).Tables(0)
            InsStat = "insert into `recdtrn` ("
            For Each tmpField In tempdtTrnsSchema.Rows
                InsStat &= "`" & tmpField("colname").ToString.ToLower & "`,"
            Next
            InsStat = Mid(InsStat, 1, InsStat.Length - 1) & ") values ("
            For Each tmpField In tempdtTrnsSchema.Rows
                Select Case tmpField("colname").ToString.ToUpper
                    Case "TRNASID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), TRNASID, tempdtTrnsSchema) & ","
                    Case "VOUCHERNO"
                        InsStatVal &= GetValueToSave(tmpField("colname"), VOUCHERNO, tempdtTrnsSchema) & ","
                    Case "SLIPNO"
                        If GenerateVoucher = True Then
                            InsStatVal &= GetValueToSave(tmpField("colname"), VOUCHERNO, tempdtTrnsSchema) & ","
                        Else
                            InsStatVal &= GetValueToSave(tmpField("colname"), SLIPNO, tempdtTrnsSchema) & ","
                        End If
                    Case "MNUTYPE"
                        InsStatVal &= GetValueToSave(tmpField("colname"), MNUTYPE, tempdtTrnsSchema) & ","
                    Case "MNUACTRANSID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), mnuAcTransID, tempdtTrnsSchema) & ","
                    Case "ACTRANSID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), AcTransID, tempdtTrnsSchema) & ","
                    Case "GCODE"
                        InsStatVal &= GetValueToSave(tmpField("colname"), GCODE, tempdtTrnsSchema) & ","
                    Case "COMPANYID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), COMPANYID, tempdtTrnsSchema) & ","
                    Case "TRANSDATE"
                        InsStatVal &= GetValueToSave(tmpField("colname"), TRANSDATE, tempdtTrnsSchema) & ","
                    Case "PARTENTRY"
                        InsStatVal &= GetValueToSave(tmpField("colname"), PARTENTRY, tempdtTrnsSchema) & ","
                    Case "USERID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), USERID, tempdtTrnsSchema) & ","
                    Case "CREATEDON"
                        ' CREATEDON comes from the clock at run time, with the time part cut off
                        ' by Now.Date, not from TRANSDATE.
                        InsStatVal &= GetValueToSave(tmpField("colname"), Now.Date, tempdtTrnsSchema) & ","
                    Case "AMOUNT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), AMOUNT, tempdtTrnsSchema) & ","
                    Case "REMARKS"
                        InsStatVal &= GetValueToSave(tmpField("colname"), REMARKS, tempdtTrnsSchema) & ","
                    Case "SLIP"
                        If GenerateVoucher = True Then
                            InsStatVal &= GetValueToSave(tmpField("colname"), VOUCHERNO, tempdtTrnsSchema) & ","
                        Else
                            InsStatVal &= GetValueToSave(tmpField("colname"), SLIP, tempdtTrnsSchema) & ","
                        End If
                    Case "BANK"
                        InsStatVal &= GetValueToSave(tmpField("colname"), BANK, tempdtTrnsSchema) & ","
                    Case "BNO"
                        InsStatVal &= GetValueToSave(tmpField("colname"), BNO, tempdtTrnsSchema) & ","
                    Case "CHQ_NO"
                        InsStatVal &= GetValueToSave(tmpField("colname"), CHQ_NO, tempdtTrnsSchema) & ","
                    Case "CHQ_DT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), CHQ_DT, tempdtTrnsSchema) & ","
                    Case "ROW_ID"
                        InsStatVal &= GetValueToSave(tmpField("colname"), ROW_ID, tempdtTrnsSchema) & ","
                    Case "CLG_DT"
                        InsStatVal &= GetValueToSave(tmpField("colname"), CLG_DT, tempdtTrnsSchema) & ","
                    Case "ACALIAS"
                        InsStatVal &= GetValueToSave(tmpField("COLNAME"), ACALIAS, tempdtTrnsSchema) & ","
                    Case Else 'Other fields get their default value
                        InsStatVal &= GetDefaultColumnValue(tmpField("colname").ToString, tempdtTrnsSchema) & ","
                End Select
            Next
            InsStatVal = Mid(InsStatVal, 1, InsStatVal.Length - 1) & "); commit;"
            strQuery = InsStat & vbCr _
                                & InsStatVal
            ' A failed insert returns 0 even though VOUCHERNO may already hold a newly generated
            ' number.
            If _Services.ExecuteQuery(strQuery, True, mysqlconn) = False Then TRNASID = 0
        Catch ex As Exception
            TRNASID = 0
            XtraMessageBox.Show("[DataSaver : SaveReceiptPayment]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return TRNASID
    End Function

End Class
