' Posts one voucher to the garretra ledger table as a pair of mirrored rows, or as one row in
' single-posting mode, and adds helpers that find or create city, transporter and state master
' entries. SaveGARRETRA first reads any rows already stored for the voucher, company and menu
' type, to carry over their tallied flags and clearing dates. It then builds a delete for those
' rows and a multi-row insert whose column list is the full garretra schema. The first row books
' the amount on the party account, and the second books it on the reference account with debit and
' credit swapped. The delete and insert travel in one transaction batch on the given connection.
Imports System
Imports GARRETRA.Common.clsCreateTable
Imports GARRETRA.Common.DataSaver
Imports GARRETRA.Common.Savers
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.clsMain
Imports GARRETRA.Common.modDatabase
Imports System.Drawing
Imports GARRETRA.Common.clsNumberSystem
Imports DevExpress.XtraEditors

Partial Public Class DataSaver
    Inherits DtaSaverDispose


    ''' <summary>
    ''' Returns True when the whole transaction batch runs. PPARTYACDEBIT picks which side the party
    ''' account is on. LOOPCOUNT 2 with SINGLE_POSTING False writes both rows, and anything else
    ''' writes only the first. DELETEINSERT False keeps the voucher's existing rows and adds the new
    ''' ones beside them.
    ''' </summary>
    Public Function SaveGARRETRA(
                            ByVal PBILLID As Integer,
                            ByVal PPARTYACDEBIT As Boolean,
                            ByVal PMENUTYPE As Integer,
                            ByVal PVOUCHERNO As Integer,
                            ByVal PBILLNO As Object,
                            ByVal PCHEQUENO As Object,
                            ByVal PACTRNASID As Integer,
                            ByVal PREFACTRNASID As Integer,
                            ByVal PALCODE As Integer,
                            ByVal PALRATE As Double,
                            ByVal PALONAMOUNT As Double,
                            ByVal PAMT As Double,
                            ByVal PCOMPANYID As Integer,
                            ByVal PACDATE As Date,
                            ByVal PTOTALPCS As Integer,
                            ByVal PTOTALQTY As Double,
                            ByVal PDRREMARKS As Object,
                            ByVal PCRREMARKS As Object,
                            ByVal PUSERID As Integer,
                            ByVal PACYEAR As String,
                            ByVal SPLINO As Object,
                            ByVal TALLIED As String,
                            ByVal MYSQLCONN As MySqlConnection,
                            Optional ByVal DELETEINSERT As Boolean = True,
                            Optional ByVal SETBOOKACCOUNTTALLIED As Boolean = True,
                            Optional ByVal AL_TYPE As String = "",
                            Optional ByVal LOOPCOUNT As Integer = 2,
                            Optional ByVal SLIP_RMK As String = "",
                            Optional ByVal STUDNT_ID As Integer = 0,
                        Optional SINGLE_POSTING As Boolean = False) As Boolean

        Dim RESULT As Boolean = False
        Dim strSQL As String = ""
        Dim InsertSQL As String = ""
        Dim DeleteSQL As String = ""
        Dim strValue As String = ""
        Dim _ID As Integer = 0
        Dim SchemaTable As New DataTable
        Dim DesignTable As New DataTable
        Dim COM As New comfunc
        Dim RETTABLE As New DataTable
        ' These fixed strings serve as the clearing dates when the voucher has no stored rows;
        ' otherwise they are replaced by the stored rows' dates.
        Dim RECTYPE1CLEARINGDATE As String = "1979/05/26"
        Dim RECTYPE2CLEARINGDATE As String = "1979/05/26"
        ' Both start at the caller's value and are overwritten by stored rows. TALLIED2 keeps the
        ' caller's value when fewer than two rows are stored.
        Dim TALLIED1 As String = TALLIED
        Dim TALLIED2 As String = TALLIED
        ' A DBNull slip number becomes an empty string before it is saved.
        Dim SlipNumber As String = IIf(IsDBNull(SPLINO), "", SPLINO)
        Dim FOUNDRECTYPE As Integer = 0
        Dim ALREADYTALLIED As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Ordering by RecType makes the first row read the RecType 1 entry and the second the
            ' RecType 2 entry, which the counter below relies on.
            strSQL = "select * from garretra where (VoucherNo=" & PVOUCHERNO & ") and (CompanyID=" & PCOMPANYID & ") and (MenuType=" & PMENUTYPE & ") order by RecType;"
            RETTABLE = _Services.ExecuteQuery(strSQL, MYSQLCONN).Tables(0)
            If RETTABLE.Rows.Count > 0 Then
                For Each dr As DataRow In RETTABLE.Rows
                    ' The counter counts rows rather than reading RecType, so a third or later row
                    ' is read but changes nothing.
                    FOUNDRECTYPE += 1
                    Select Case FOUNDRECTYPE
                        Case 1
                            ' Val turns the stored flag into a number, which is then held as a
                            ' string; the clearing date is re-rendered as yyyy/MM/dd.
                            TALLIED1 = Val(dr("Tallied"))
                            RECTYPE1CLEARINGDATE = Date.Parse(dr("ClearingDate")).ToString("yyyy/MM/dd")
                        Case 2
                            TALLIED2 = Val(dr("Tallied"))
                            RECTYPE2CLEARINGDATE = Date.Parse(dr("ClearingDate")).ToString("yyyy/MM/dd")
                    End Select
                Next
                ' Any stored row, even a single one, marks the voucher as already posted, and that
                ' decides the first row's TALLIED value.
                ALREADYTALLIED = True
            End If

            ' The column list and the value loop walk these schema rows in the same order, so the
            ' nth value always lines up with the nth column.
            SchemaTable = _Services.GetSchema("garretra", MYSQLCONN.Database, MYSQLCONN).Tables(0)

            If DELETEINSERT = True Then
#Region "Delete"
                ' Ends with CR so it sits as its own statement ahead of the insert in the batch;
                ' when DELETEINSERT is False, this stays empty.
                DeleteSQL = "delete from garretra where (VoucherNo=" & PVOUCHERNO & ") and (CompanyID=" & PCOMPANYID & ") and (MenuType=" & PMENUTYPE & ");" & vbCr
#End Region 'Delete
            End If

#Region "Insert"
            strSQL = ""
            strValue = ""
            InsertSQL = "insert into `garretra` ("
            For Each dr As DataRow In SchemaTable.Rows
                InsertSQL = InsertSQL & "`" & dr("colname").ToString.ToLower & "`,"
            Next
            ' Strips the trailing comma from the column list and opens the VALUES part; the value
            ' tuples are appended below.
            InsertSQL = Mid(InsertSQL, 1, InsertSQL.Length - 1) & ") values "

            ' LOOPCOUNT 3, like any value other than 2, becomes 1, and SINGLE_POSTING forces 1
            ' regardless of the value passed.
            If SINGLE_POSTING = True Then
                LOOPCOUNT = 1
            Else
                If LOOPCOUNT <> 2 Then LOOPCOUNT = 1
            End If

            For x As Integer = 1 To LOOPCOUNT


                strValue = strValue & "("

                If x = 1 Then
                    ' The first row's id comes from GetMaxNo. For the second row, _ID + 1 is used
                    ' unless EntryExist reports a row with that trnasid, in which case GetMaxNo is
                    ' asked again. Neither the delete nor the insert has run yet, so these lookups
                    ' see the table as it was before this save.
                    _ID = _Services.GetMaxNo("garretra", "trnasid", "", MYSQLCONN)
                ElseIf _Services.EntryExist("garretra", "trnasid=" & _ID + 1, MYSQLCONN, False) > 0 Then
                    _ID = _Services.GetMaxNo("garretra", "trnasid", "", MYSQLCONN)
                Else
                    _ID = _ID + 1
                End If

                For Each dr As DataRow In SchemaTable.Rows

                    Select Case dr("colname").ToString.ToUpper

                        Case "TRNASID"
                            strValue = strValue & GetValueToSave(dr("colname"), _ID, SchemaTable) & ","

                        Case "MENUTYPE"
                            strValue = strValue & GetValueToSave(dr("colname"), PMENUTYPE, SchemaTable) & ","
                        Case "VOUCHERNO"
                            strValue = strValue & GetValueToSave(dr("colname"), PVOUCHERNO, SchemaTable) & ","
                        Case "BILLID"
                            strValue = strValue & GetValueToSave(dr("colname"), PBILLID, SchemaTable) & ","
                        Case "BILL"
                            strValue = strValue & GetValueToSave(dr("colname"), PBILLNO.Trim.ToUpper(), SchemaTable) & ","

                        Case "CHEQUENO"
                            If IsDBNull(PCHEQUENO) Then
                                strValue = strValue & GetValueToSave(dr("colname"), "", SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), PCHEQUENO.Trim.ToUpper, SchemaTable) & ","
                            End If

                        ' RecType is the loop counter, so the party row is 1 and the mirror row is
                        ' 2.
                        Case "RECTYPE"
                            strValue = strValue & GetValueToSave(dr("colname"), x, SchemaTable) & ","

                        ' The two account ids swap between rows: row 1 stores the party account
                        ' with the reference account as its counterpart, and row 2 the reverse.
                        Case "ACTRNASID"
                            If x = 1 Then
                                strValue = strValue & GetValueToSave(dr("colname"), PACTRNASID, SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), PREFACTRNASID, SchemaTable) & ","
                            End If

                        Case "REFACTRNASID"
                            If x = 1 Then
                                strValue = strValue & GetValueToSave(dr("colname"), PREFACTRNASID, SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), PACTRNASID, SchemaTable) & ","
                            End If

                        ' The group code is looked up on each row's own account, so GCODE and
                        ' REFGCODE swap along with the account ids.
                        Case "GCODE"
                            If x = 1 Then
                                strValue = strValue & GetValueToSave(dr("colname"), _Services.GetAccountPartyGroupID(PACTRNASID, MYSQLCONN), SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), _Services.GetAccountPartyGroupID(PREFACTRNASID, MYSQLCONN), SchemaTable) & ","
                            End If
                        Case "REFGCODE"
                            If x = 1 Then
                                strValue = strValue & GetValueToSave(dr("colname"), _Services.GetAccountPartyGroupID(PREFACTRNASID, MYSQLCONN), SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), _Services.GetAccountPartyGroupID(PACTRNASID, MYSQLCONN), SchemaTable) & ","
                            End If

                        ' Debit and credit mirror each other. With PPARTYACDEBIT True and PAMT
                        ' 500, row 1 gets DRAMOUNT 500 and CRAMOUNT 0, and row 2 gets DRAMOUNT 0
                        ' and CRAMOUNT 500; with False, the two rows trade sides.
                        Case "DRAMOUNT"
                            If x = 1 Then
                                If PPARTYACDEBIT = True Then
                                    strValue = strValue & GetValueToSave(dr("colname"), PAMT, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), 0, SchemaTable) & ","
                                End If
                            Else
                                If PPARTYACDEBIT = True Then
                                    strValue = strValue & GetValueToSave(dr("colname"), 0, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), PAMT, SchemaTable) & ","
                                End If
                            End If
                        Case "CRAMOUNT"
                            If x = 1 Then
                                If PPARTYACDEBIT = True Then
                                    strValue = strValue & GetValueToSave(dr("colname"), 0, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), PAMT, SchemaTable) & ","
                                End If
                            Else
                                If PPARTYACDEBIT = True Then
                                    strValue = strValue & GetValueToSave(dr("colname"), PAMT, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), 0, SchemaTable) & ","
                                End If
                            End If

                        Case "ALONAMOUNT"
                            strValue = strValue & GetValueToSave(dr("colname"), PALONAMOUNT, SchemaTable) & ","
                        Case "ALRATE"
                            strValue = strValue & GetValueToSave(dr("colname"), PALRATE, SchemaTable) & ","
                        Case "COMPANYID"
                            strValue = strValue & GetValueToSave(dr("colname"), PCOMPANYID, SchemaTable) & ","
                        Case "ACDATE"
                            strValue = strValue & GetValueToSave(dr("colname"), PACDATE, SchemaTable) & ","
                        Case "TOTALPCS"
                            strValue = strValue & GetValueToSave(dr("colname"), PTOTALPCS, SchemaTable) & ","
                        Case "TOTALQTY"
                            strValue = strValue & GetValueToSave(dr("colname"), PTOTALQTY, SchemaTable) & ","

                        ' Each row takes the remark of the side it is booked on, so the debit
                        ' remark goes to whichever row carries the debit amount.
                        Case "REMARKS"
                            If x = 1 Then
                                If PPARTYACDEBIT Then
                                    strValue = strValue & GetValueToSave(dr("colname"), PDRREMARKS, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), PCRREMARKS, SchemaTable) & ","
                                End If
                            Else
                                If PPARTYACDEBIT Then
                                    strValue = strValue & GetValueToSave(dr("colname"), PCRREMARKS, SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), PDRREMARKS, SchemaTable) & ","
                                End If
                            End If

                        Case "SLIPS"
                            strValue = strValue & GetValueToSave(dr("colname"), SlipNumber, SchemaTable) & ","

                        ' Row 1 keeps the stored flag when the voucher already had rows; otherwise
                        ' it gets "1" or "0" from SETBOOKACCOUNTTALLIED. Row 2 gets "1" whenever
                        ' the caller passed "1", and otherwise TALLIED2, which holds the stored
                        ' second row's flag or the caller's value.
                        Case "TALLIED"
                            If x = 1 Then
                                If ALREADYTALLIED = True Then
                                    strValue = strValue & GetValueToSave(dr("colname"), TALLIED1, SchemaTable) & ","
                                Else
                                    If SETBOOKACCOUNTTALLIED = True Then
                                        strValue = strValue & GetValueToSave(dr("colname"), "1", SchemaTable) & ","
                                    Else
                                        strValue = strValue & GetValueToSave(dr("colname"), "0", SchemaTable) & ","
                                    End If
                                End If
                            Else
                                If TALLIED = "1" Then
                                    strValue = strValue & GetValueToSave(dr("colname"), "1", SchemaTable) & ","
                                Else
                                    strValue = strValue & GetValueToSave(dr("colname"), TALLIED2, SchemaTable) & ","
                                End If
                            End If

                        ' Stored clearing dates are carried onto the row in the same position, so
                        ' re-saving a voucher does not reset them.
                        Case "CLEARINGDATE"
                            If x = 1 Then
                                strValue = strValue & GetValueToSave(dr("colname"), RECTYPE1CLEARINGDATE, SchemaTable) & ","
                            Else
                                strValue = strValue & GetValueToSave(dr("colname"), RECTYPE2CLEARINGDATE, SchemaTable) & ","
                            End If
                        Case "USERID"
                            strValue = strValue & GetValueToSave(dr("colname"), PUSERID, SchemaTable) & ","
                        Case "POSTINGDATE"
                            ' POSTINGDATE is always today's date at save time, not PACDATE.
                            strValue = strValue & GetValueToSave(dr("colname"), Now.Date, SchemaTable) & ","
                        Case "ACYEAR"
                            strValue = strValue & GetValueToSave(dr("colname"), PACYEAR, SchemaTable) & ","

                        Case "ALCODE"
                            strValue = strValue & GetValueToSave(dr("colname"), PALCODE, SchemaTable) & ","
                        Case "AL_TYPE"
                            strValue = strValue & GetValueToSave(dr("colname"), AL_TYPE, SchemaTable) & ","

                        Case "SLIP_RMK"
                            strValue = strValue & GetValueToSave(dr("colname"), SLIP_RMK, SchemaTable) & ","

                        Case "STUDNT_ID"
                            strValue = strValue & GetValueToSave(dr("colname"), STUDNT_ID, SchemaTable) & ","

                        ' Any other schema column gets what GetDefaultColumnValue returns for it,
                        ' so no column is left out of the insert.
                        Case Else
                            strValue = strValue & GetDefaultColumnValue(dr("colname").ToString, SchemaTable) & ","
                    End Select


                Next

                strValue = Mid(strValue, 1, strValue.Length - 1)
                ' Every tuple ends with a comma and CR, which the step after the loop trims from
                ' the last one.
                strValue = strValue & ")," & vbCr
                Application.DoEvents()

            Next

            ' Cutting two characters removes the final CR and comma, so "(…),CR" becomes "(…)"
            ' before "; commit;" is added.
            strValue = Mid(strValue, 1, strValue.Length - 2) & "; commit;"

            ' The batch runs start transaction, then the optional delete, then the insert and
            ' commit, so the old rows are removed only together with the new ones being written.
            strSQL = "start transaction;" & vbCr & DeleteSQL & InsertSQL & vbCr & strValue

#End Region 'Insert

            RESULT = _Services.ExecuteQuery(strSQL, True, MYSQLCONN)
            ' A batch that reports failure is rolled back here; the exception path shows a message
            ' and sends no rollback.
            If RESULT = False Then _Services.ExecuteQuery("rollback;", True, MYSQLCONN)

        Catch ex As Exception
            RESULT = False
            XtraMessageBox.Show("[DataSaver - SaveGARRETRA]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            COM = Nothing
            RETTABLE.Dispose()

            DesignTable.Dispose()
            SchemaTable.Dispose()

            Cursor.Current = Cursors.Default
        End Try
        Return RESULT
    End Function

    ''' <summary>
    ''' Returns the citymaster code for a name, inserting the name when it is missing; 0 means blank
    ''' input or a failure. The name is cleaned before lookup, so " ab/c' " becomes "ABC".
    ''' </summary>
    Private Function GetCityCode(ByVal pCityName As String,
                           ByVal mysqlconn As MySqlConnection) As Integer

        Dim FnRESULT As Integer = 0
        Dim strSQL As String = ""

        Try
            If pCityName.Trim.Length > 0 Then
                pCityName = pCityName.Replace("/", "").Replace("`", "").Replace("'", "").Trim.ToUpper
                ' A negative result means not found; otherwise, the value returned by EntryExist
                ' is the code handed back.
                FnRESULT = _Services.EntryExist("citymaster", "CityName", pCityName, mysqlconn, False)
                If FnRESULT < 0 Then
                    ' The value from GetMaxNo is used directly as the new TrnasID, and it stays
                    ' the return value only if the insert succeeds.
                    FnRESULT = _Services.GetMaxNo("citymaster", "TrnasID", "", mysqlconn)
                    strSQL = "insert into citymaster (TrnasID,CityName) values (" & FnRESULT & ",'" & pCityName.Trim.ToUpper & "');"
                    If _Services.ExecuteQuery(strSQL, True, mysqlconn) = False Then FnRESULT = 0
                End If
            End If

        Catch ex As Exception
            FnRESULT = 0
            XtraMessageBox.Show("[DataSaver - GetCityCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return FnRESULT
    End Function

    ''' <summary>
    ''' Applies the same find-or-create rule to transportermaster by TrnsName. The name loses "/",
    ''' backticks and quotes and is trimmed and upper-cased, and 0 is returned for blank input, a
    ''' failed insert or an exception.
    ''' </summary>
    Private Function GetTransporterCode(pTransport As String,
                           ByVal mysqlconn As MySqlConnection) As Integer

        Dim FnRESULT As Integer = 0
        Dim strSQL As String = ""

        Try
            If pTransport.Trim.Length > 0 Then
                pTransport = pTransport.Replace("/", "").Replace("`", "").Replace("'", "").Trim.ToUpper
                FnRESULT = _Services.EntryExist("transportermaster", "TrnsName", pTransport.Trim, mysqlconn, False)
                If FnRESULT < 0 Then
                    FnRESULT = _Services.GetMaxNo("transportermaster", "TrnasID", "", mysqlconn)
                    strSQL = "insert into transportermaster (TrnasID,TrnsName) values (" & FnRESULT & ",'" & pTransport.Trim.ToUpper & "');"
                    If _Services.ExecuteQuery(strSQL, True, mysqlconn) = False Then FnRESULT = 0
                End If
            End If

        Catch ex As Exception
            FnRESULT = 0
            XtraMessageBox.Show("[DataSaver - GetTransporterCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return FnRESULT
    End Function
    ''' <summary>
    ''' Finds or creates a statemaster entry by StName, returning 0 on blank input or failure. This
    ''' helper strips no characters: the lookup uses the trimmed name as given, while the insert
    ''' stores it upper-cased and passed through MySqlHelper.EscapeString.
    ''' </summary>
    Private Function GetStateCode(State As String,
                              mysqlconn As MySqlConnection) As Integer

        Dim FnRESULT As Integer = 0
        Dim strSQL As String = ""

        Try
            If State.Trim.Length > 0 Then
                FnRESULT = _Services.EntryExist("statemaster", "StName", State.Trim, mysqlconn, False)
                If FnRESULT < 0 Then
                    FnRESULT = _Services.GetMaxNo("statemaster", "TrnasID", "", mysqlconn)
                    strSQL = "insert into statemaster (TrnasID,StName) values (" & FnRESULT & ",'" & MySqlHelper.EscapeString(State.Trim.ToUpper) & "');"
                    If _Services.ExecuteQuery(strSQL, True, mysqlconn) = False Then FnRESULT = 0
                End If
            End If
        Catch ex As Exception
            FnRESULT = 0
            XtraMessageBox.Show("[DataSaver - GetStateCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return FnRESULT
    End Function
End Class
