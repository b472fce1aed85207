' Saves account groups and agency posting rows into MySQL by building INSERT statements from the
' live table schema. Each save method reads the column list with _Services.GetSchema, then walks
' those rows twice: once for the column names and once for the values. Because every Case adds
' exactly one value, column and value positions stay aligned, and columns with no matching
' parameter get GetDefaultColumnValue. New keys come from _Services.GetMaxNo, and statements run
' through _Services.ExecuteQuery. Caught errors are shown in a warning box and returned to the
' caller as Nothing, 0 or False.
Imports DevExpress.XtraEditors
Imports GARRETRA.Core
Imports GARRETRA.Common.Extension
Imports GARRETRA.Common.FieldExpression
Imports GARRETRA.Core.Helper
Imports GARRETRA.Validator.Interface
Imports RaldaDor
Imports GARRETRA.Options.Interface
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Partial Public Class DataSaver
    Inherits DtaSaverDispose
#Region "AccountGroup  Methods"
    ''' <summary>
    ''' Inserts one group under a fresh TrnasID and returns that row read back from the table. It
    ''' returns Nothing when the insert reports failure or an error is caught. Unlike the Integer
    ''' overload below, it does not look for an existing group of the same name.
    ''' </summary>
    Public Function SaveAccountGroupMaster(pAcGpName As String, pAcGpType As Integer, pAcCd As String, pshow As String, pshowsumery As String, pschedule As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim dt As DataTable = Nothing
        Dim QryString As String = ""
        Dim objSchema As DataTable
        Dim insStr As String = "", colStr As String = "", valueStr As String = ""
        Dim cnt As Integer = 0
        Dim nxtBillID As Integer = 0
        ' Created before the Try so the Finally has a table to dispose even if GetSchema throws.
        objSchema = New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Both loops below walk these same rows. The table is also passed to GetValueToSave
            ' and GetDefaultColumnValue along with each column name.
            objSchema = _Services.GetSchema("acgroupmaster", mysqlconn.Database, mysqlconn).Tables(0)
            insStr = "INSERT INTO `acgroupmaster` ("
            For Each row As DataRow In objSchema.Rows
                ' Each schema row adds one backticked, upper-cased name and a comma. The Mid after
                ' the loop drops the last comma.
                insStr = insStr & "`" & row("colname").ToString.ToUpper & "`" & ","
            Next
            insStr = Mid(insStr, 1, insStr.Length - 1) & ") VALUES "
            valueStr = "("
            ' The key is fetched once, before the values are built, and is reused below to read
            ' the saved row back.
            nxtBillID = _Services.GetMaxNo("acgroupmaster", "TRNASID", , mysqlconn)
            For Each row As DataRow In objSchema.Rows
                ' Matching is on the upper-cased name, so schema names in any case reach the right
                ' Case.
                Select Case row("colname").ToString.ToUpper
                    Case "TRNASID"
                        valueStr = valueStr & GetValueToSave(row("colname"), nxtBillID, objSchema) & ","
                    Case "ACGPNAME"
                        valueStr = valueStr & GetValueToSave(row("colname"), pAcGpName, objSchema) & ","
                    Case "ACGPTYPE"
                        valueStr = valueStr & GetValueToSave(row("colname"), pAcGpType, objSchema) & ","
                    Case "ACCD"
                        valueStr = valueStr & GetValueToSave(row("colname"), pAcCd, objSchema) & ","
                    Case "SHOW"
                        valueStr = valueStr & GetValueToSave(row("colname"), pshow, objSchema) & ","
                    Case "SHOWSUMERY"
                        valueStr = valueStr & GetValueToSave(row("colname"), pshowsumery, objSchema) & ","
                    Case "SCHEDULE"
                        valueStr = valueStr & GetValueToSave(row("colname"), pschedule, objSchema) & ","
                    Case Else
                        ' A column without a matching Case gets its default, so the value list
                        ' keeps one entry per schema column.
                        valueStr = valueStr & GetDefaultColumnValue(row("colname").ToString(), objSchema) & ","
                End Select
            Next
            ' These three steps close the tuple. For example "(7,'CASH'," becomes "(7,'CASH'",
            ' then "(7,'CASH')," plus CR. Cutting the last two characters and adding ";" gives
            ' "(7,'CASH');".
            valueStr = Mid(valueStr, 1, valueStr.Length - 1)
            valueStr = valueStr & ")," & vbCr
            valueStr = Mid(valueStr, 1, valueStr.Length - 2) & ";"
            QryString = insStr & vbCr & valueStr
            ' The read-back runs only when ExecuteQuery reports success; otherwise dt stays
            ' Nothing.
            If _Services.ExecuteQuery(QryString, True, mysqlconn) Then
                QryString = "select * from acgroupmaster where (TrnasID=" & nxtBillID & ");"
                dt = _Services.ExecuteQuery(QryString, mysqlconn).Tables(0)
            End If
            Application.DoEvents()
        Catch ex As Exception
            dt = Nothing
            XtraMessageBox.Show("[DataSaver - SaveAccountGroupMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            objSchema.Dispose()
            ' Restoring the cursor here undoes the wait cursor on both success and error.
            Cursor.Current = Cursors.Default
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Finds or creates a group by name and returns its TrnasID. It returns 0 when the insert
    ''' reports failure or an error is caught.
    ''' </summary>
    Public Function SaveAccountGroupMaster(ACGPNAME As Object, ACGPTYPE As Integer, ACCD As Object, SCHEDULE As Object, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim bilid As Integer = 0
        Dim qrystr As String = ""
        Dim dttbl As New DataTable
        Dim insStr As String = ""
        Dim valueStr As String = ""
        Dim dt As Object = Nothing
        Try
            dttbl = _Services.GetSchema("acgroupmaster", mysqlconn.Database, mysqlconn).Tables(0)
            ' A non-Nothing result is taken as the existing group's TrnasID, so a name already
            ' stored returns that id and nothing is inserted.
            dt = _commonfnc.IsEntryExist("acgroupmaster", "TrnasID", "AcGpName", ACGPNAME, mysqlconn, "")
            If IsNothing(dt) = False Then
                bilid = dt
            Else
                ' Only a new group takes a number from GetMaxNo.
                bilid = _Services.GetMaxNo("acgroupmaster", "TRNASID", , mysqlconn)
                qrystr = ""
                valueStr = ""
                insStr = "insert into `acgroupmaster` ("
                For Each r As DataRow In dttbl.Rows
                    insStr = insStr & "`" & r("colname").ToString.ToLower & "`" & ","
                Next
                insStr = Mid(insStr, 1, insStr.Length - 1) & ") values ("
                For Each r As DataRow In dttbl.Rows
                    Select Case r("colname").ToString.ToUpper
                        Case "TRNASID"
                            valueStr = valueStr & GetValueToSave(r("colname"), bilid, dttbl) & ","
                        Case "ACGPNAME"
                            valueStr = valueStr & GetValueToSave(r("colname"), ACGPNAME, dttbl) & ","
                        Case "ACGPTYPE"
                            valueStr = valueStr & GetValueToSave(r("colname"), ACGPTYPE, dttbl) & ","
                        Case "ACCD"
                            valueStr = valueStr & GetValueToSave(r("colname"), ACCD, dttbl) & ","
                        Case "SCHEDULE"
                            valueStr = valueStr & GetValueToSave(r("colname"), SCHEDULE, dttbl) & ","
                        Case Else
                            valueStr = valueStr & GetDefaultColumnValue(r("colname").ToString(), dttbl) & ","
                    End Select
                Next
                ' Drops the last comma and closes the row, and the statement text carries its own
                ' commit. For example "(9,'SUNDRY',0," becomes "(9,'SUNDRY',0); commit;".
                valueStr = Mid(valueStr, 1, valueStr.Length - 1) & "); commit;"
                qrystr = insStr & vbCr & valueStr
                ' When the insert reports failure, the id taken from GetMaxNo is dropped and 0 is
                ' returned.
                If _Services.ExecuteQuery(qrystr, True, mysqlconn) = False Then
                    bilid = 0
                End If
            End If
        Catch ex As Exception
            bilid = 0
            XtraMessageBox.Show("[DataSaver : SaveAccountGroupMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dttbl.Dispose()
        End Try
        Return bilid
    End Function
#End Region
#Region "Sales"
    ''' <summary>
    ''' Replaces the agency posting for one bill. It deletes the bill's rows for BILLID and
    ''' MENUTYPE, then inserts a mirrored pair when EnableAcPosting is True. It returns True when
    ''' the delete alone or both inserts succeed, and False on a failed delete, a failed insert or a
    ''' caught error.
    ''' </summary>
    Public Function SaveGARRETRAAgency(pPartyAcDebit As Boolean, pMenuType As Integer, pVoucherNo As Integer, pBillID As Integer, pBill As String, pAcTrnasID As Integer, pRefAcTrnasID As Integer, pamt As Double, pCompanyID As Integer, pAcDate As Date, pTotalPcs As Integer, pTotalQty As Double, pRemarks As String, pUserID As Integer, pPostingDate As Date, pAcYear As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection, EnableAcPosting As Boolean) As Boolean
        Dim SqlStr As String = ""
        Dim insStr As String, colStr As String, valueStr As String
        Dim cnt As Integer = 0
        Dim nxtBillID As Integer = 0
        Dim objschematbl As DataTable = New DataTable
        Dim mbilltbl As DataTable = New DataTable
        Dim result As Boolean = False
        ' This local instance serves this method only, in place of the _commonfnc member used by
        ' the Integer SaveAccountGroupMaster.
        Dim _commonfnc As New comfunc
        Dim mslipstatus As String
        Dim mUPDstatus As String
        Try
            Cursor.Current = Cursors.WaitCursor
            mbilltbl = _commonfnc.GetAgBillStatus(pBillID, pMenuType, pCompanyID, mysqlconn)
            ' Without a status row, slip and tally values both default to "0". Either way they are
            ' written to SLIPS and TALLIED on both inserted rows.
            If mbilltbl.Rows.Count > 0 Then
                mslipstatus = mbilltbl.Rows(0)("SLIPNO")
                mUPDstatus = mbilltbl.Rows(0)("UPD")
            Else
                mslipstatus = "0"
                mUPDstatus = "0"
            End If
            ' The schema is read before the delete, so a failure here throws before any row is
            ' removed.
            objschematbl = _Services.GetSchema("garretra_agency", mysqlconn.Database, mysqlconn).Tables(0)
            SqlStr = "delete from garretra_agency where (BILLID=" & pBillID & ") and (MENUTYPE=" & pMenuType & ");"
            ' Exit Function returns False here, because the function's own return value is still
            ' unset; the Finally still runs.
            If _Services.ExecuteQuery(SqlStr, True, mysqlconn) = False Then Exit Function
            ' With posting disabled, the old rows are still deleted and the method reports success
            ' without inserting.
            If EnableAcPosting = False Then
                Return True
            End If
            ' Passes 1 and 2 write the two sides of one entry. RECTYPE is the pass number, and the
            ' account and reference account swap places on pass 2.
            For loopcntr As Integer = 1 To 2
                SqlStr = ""
                insStr = ""
                valueStr = ""
                insStr = "insert into `garretra_agency` ("
                For Each row As DataRow In objschematbl.Rows
                    insStr = insStr & "`" & row("colname").ToString.ToUpper & "`" & ","
                Next
                insStr = Mid(insStr, 1, insStr.Length - 1) & ") VALUES "
                valueStr = "("
                ' The key is fetched again on each pass, after the previous pass's insert has run.
                nxtBillID = _Services.GetMaxNo("garretra_agency", "TRNASID", , mysqlconn)
                For Each row As DataRow In objschematbl.Rows
                    Select Case row("colname").ToString.ToUpper
                        Case "TRNASID"
                            valueStr = valueStr & GetValueToSave(row("colname"), nxtBillID, objschematbl) & ","
                        Case "MENUTYPE"
                            valueStr = valueStr & GetValueToSave(row("colname"), pMenuType, objschematbl) & ","
                        Case "VOUCHERNO"
                            valueStr = valueStr & GetValueToSave(row("colname"), pVoucherNo, objschematbl) & ","
                        Case "BILLID"
                            valueStr = valueStr & GetValueToSave(row("colname"), pBillID, objschematbl) & ","
                        Case "BILL"
                            valueStr = valueStr & GetValueToSave(row("colname"), pBill, objschematbl) & ","
                        Case "RECTYPE"
                            valueStr = valueStr & GetValueToSave(row("colname"), loopcntr, objschematbl) & ","
                        Case "ACTRNASID"
                            If loopcntr = 1 Then
                                valueStr = valueStr & GetValueToSave(row("colname"), pAcTrnasID, objschematbl) & ","
                            Else
                                valueStr = valueStr & GetValueToSave(row("colname"), pRefAcTrnasID, objschematbl) & ","
                            End If
                        Case "REFACTRNASID"
                            If loopcntr = 1 Then
                                valueStr = valueStr & GetValueToSave(row("colname"), pRefAcTrnasID, objschematbl) & ","
                            Else
                                valueStr = valueStr & GetValueToSave(row("colname"), pAcTrnasID, objschematbl) & ","
                            End If
                        Case "GCODE"
                            If loopcntr = 1 Then
                                ' Group codes are looked up per pass with GetAccountPartyGroupID,
                                ' so each row's GCODE follows its own ACTRNASID and REFGCODE its
                                ' REFACTRNASID.
                                valueStr = valueStr & GetValueToSave(row("colname"), _Services.GetAccountPartyGroupID(pAcTrnasID, mysqlconn), objschematbl) & ","
                            Else
                                valueStr = valueStr & GetValueToSave(row("colname"), _Services.GetAccountPartyGroupID(pRefAcTrnasID, mysqlconn), objschematbl) & ","
                            End If
                        Case "REFGCODE"
                            If loopcntr = 1 Then
                                valueStr = valueStr & GetValueToSave(row("colname"), _Services.GetAccountPartyGroupID(pRefAcTrnasID, mysqlconn), objschematbl) & ","
                            Else
                                valueStr = valueStr & GetValueToSave(row("colname"), _Services.GetAccountPartyGroupID(pAcTrnasID, mysqlconn), objschematbl) & ","
                            End If
                        ' Amounts are mirrored. For example, with pamt 500 and pPartyAcDebit True,
                        ' pass 1 (account pAcTrnasID) gets Dr 0 and Cr 500, and pass 2 (account
                        ' pRefAcTrnasID) gets Dr 500 and Cr 0. With pPartyAcDebit False the sides
                        ' are reversed.
                        Case "DRAMOUNT"
                            If loopcntr = 1 Then
                                If pPartyAcDebit = True Then
                                    valueStr = valueStr & GetValueToSave(row("colname"), 0, objschematbl) & ","
                                Else
                                    valueStr = valueStr & GetValueToSave(row("colname"), pamt, objschematbl) & ","
                                End If
                            Else
                                If pPartyAcDebit = True Then
                                    valueStr = valueStr & GetValueToSave(row("colname"), pamt, objschematbl) & ","
                                Else
                                    valueStr = valueStr & GetValueToSave(row("colname"), 0, objschematbl) & ","
                                End If
                            End If
                        Case "CRAMOUNT"
                            If loopcntr = 1 Then
                                If pPartyAcDebit = True Then
                                    valueStr = valueStr & GetValueToSave(row("colname"), pamt, objschematbl) & ","
                                Else
                                    valueStr = valueStr & GetValueToSave(row("colname"), 0, objschematbl) & ","
                                End If
                            Else
                                If pPartyAcDebit = True Then
                                    valueStr = valueStr & GetValueToSave(row("colname"), 0, objschematbl) & ","
                                Else
                                    valueStr = valueStr & GetValueToSave(row("colname"), pamt, objschematbl) & ","
                                End If
                            End If
                        Case "COMPANYID"
                            valueStr = valueStr & GetValueToSave(row("colname"), pCompanyID, objschematbl) & ","
                        Case "ACDATE"
                            valueStr = valueStr & GetValueToSave(row("colname"), pAcDate, objschematbl) & ","
                        Case "TOTALPCS"
                            valueStr = valueStr & GetValueToSave(row("colname"), pTotalPcs, objschematbl) & ","
                        Case "TOTALQTY"
                            valueStr = valueStr & GetValueToSave(row("colname"), pTotalQty, objschematbl) & ","
                        Case "REMARKS"
                            valueStr = valueStr & GetValueToSave(row("colname"), pRemarks, objschematbl) & ","
                        Case "SLIPS"
                            valueStr = valueStr & GetValueToSave(row("colname"), mslipstatus, objschematbl) & ","
                        Case "TALLIED"
                            valueStr = valueStr & GetValueToSave(row("colname"), mUPDstatus, objschematbl) & ","
                        Case "USERID"
                            valueStr = valueStr & GetValueToSave(row("colname"), pUserID, objschematbl) & ","
                        Case "POSTINGDATE"
                            valueStr = valueStr & GetValueToSave(row("colname"), pPostingDate, objschematbl) & ","
                        Case "ACYEAR"
                            valueStr = valueStr & GetValueToSave(row("colname"), pAcYear, objschematbl) & ","
                        Case Else
                            valueStr = valueStr & GetDefaultColumnValue(row("colname").ToString(), objschematbl) & ","
                    End Select
                Next
                ' This is the same close as in SaveAccountGroupMaster: the trailing comma becomes
                ' ")" and the statement ends with ";".
                valueStr = Mid(valueStr, 1, valueStr.Length - 1)
                valueStr = valueStr & ")," & vbCr
                valueStr = Mid(valueStr, 1, valueStr.Length - 2) & ";"
                SqlStr = insStr & vbCr & valueStr
                result = _Services.ExecuteQuery(SqlStr, True, mysqlconn)
                ' A failed insert stops the loop, and result stays False for the return.
                If result = False Then Exit For
                Application.DoEvents()
            Next loopcntr
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[DataSaver - SaveGARRETRAAgency]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _commonfnc = Nothing
            mbilltbl.Dispose()
            objschematbl.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return result
    End Function
#End Region
End Class
