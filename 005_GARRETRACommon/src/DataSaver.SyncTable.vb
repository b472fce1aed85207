' Pushes one bill voucher from a local MySQL database to a remote one, or deletes it there, and
' then clears the local queue entry that asked for it. SyncTable first asks
' IsDataExistInRemoteServer for the remote copy's TrnasID. That lookup matches on the sync_id
' column that SaveSyncBillMaster writes. SyncTable then either deletes or rebuilds the voucher. A
' rebuild runs five copiers in a fixed order: the master row, add/less rows, bill items, challan
' items and account entries, each pointing its rows at the remote master id. Every copier reads
' rows with select * and reuses the column names in its insert, and each insert carries its own
' commit.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Enumerations
Imports GARRETRA.DataBaseModels
Imports GARRETRA.Structures
Imports GARRETRA.Constants

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Returns True only when the remote work and the clearing of the local queue entry both
    ''' succeed. SYNC_TRANSID names the queue entry, while TRNASID is the local billmaster id being
    ''' copied. Only SYNC_TBLE.BILLMASTER has a case, so any other table value falls through and
    ''' returns False.
    ''' </summary>
    Public Function SyncTable(ByVal t As SYNC_TBLE, e As SYNC_EMODE, VHNO As Integer, COID As Integer, MENUTYPE As Integer, TRNASID As Integer, SYNC_TRANSID As Integer, LocalConn As MySqlConnection, RemoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim str As String = ""
        Dim strInsert As String = ""
        Dim REMOTEID As Integer = 0
        Dim dt As New DataTable
        Dim strVID As String = ""
        Try
            REMOTEID = IsDataExistInRemoteServer(t, VHNO, COID, MENUTYPE, TRNASID, RemoteConn)
            ' A negative id means the lookup failed. Returning here writes and deletes nothing, so
            ' the queue entry stays for a later attempt.
            If REMOTEID < 0 Then
                Return False
            End If
            Select Case t
                Case SYNC_TBLE.BILLMASTER
                    Select Case e
                        Case SYNC_EMODE.DELETE
                            ' For a delete, the queue entry is cleared only after
                            ' DeleteRemoteVoucher succeeds. When no remote copy exists there is
                            ' nothing to remove remotely, so only the queue entry is cleared.
                            If REMOTEID <> 0 Then
                                retval = DeleteRemoteVoucher(t, REMOTEID, MENUTYPE, COID, RemoteConn)
                                If retval = True Then
                                    ' In this branch the queue row is removed by a direct query on
                                    ' the sync table, while the other branches call
                                    ' DeleteSyncSource.
                                    retval = _Services.ExecuteQuery("delete from sync where (trnasid=" & SYNC_TRANSID & "); commit;", True, LocalConn)
                                End If
                            Else
                                retval = DeleteSyncSource(SYNC_TRANSID, LocalConn)
                            End If
                        Case Else
                            ' An existing remote voucher is passed to DeleteRemoteVoucher, its
                            ' result ignored, and then rebuilt under the same id. A retry after a
                            ' partial copy therefore reuses the id found through sync_id. A new
                            ' voucher takes its id from GetMaxNo on the remote billmaster table.
                            If REMOTEID <> 0 Then
                                DeleteRemoteVoucher(t, REMOTEID, MENUTYPE, COID, RemoteConn)
                            Else
                                REMOTEID = _commonfnc.GetMaxNo("billmaster", "TrnasID", RemoteConn, "")
                            End If
                            ' The master goes first because every child copier writes REMOTEID as
                            ' its parent key. The nested Ifs stop at the first failure. Each
                            ' insert has already committed, so rows written before the failure
                            ' remain remotely and the queue entry is kept.
                            If SaveSyncBillMaster(REMOTEID, TRNASID, LocalConn, RemoteConn) = True Then
                                If SaveSyncBillAddLess(REMOTEID, TRNASID, LocalConn, RemoteConn) = True Then
                                    If SaveSyncBillItems(REMOTEID, TRNASID, LocalConn, RemoteConn) = True Then
                                        If SaveSyncChallanItems(REMOTEID, TRNASID, LocalConn, RemoteConn) = True Then
                                            If SaveSyncAccount(REMOTEID, TRNASID, MENUTYPE, COID, LocalConn, RemoteConn) = True Then
                                                retval = DeleteSyncSource(SYNC_TRANSID, LocalConn)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                    End Select
            End Select
        Catch ex As Exception
            retval = False
            ' Errors are shown in a message box and turned into False, not rethrown, so callers
            ' only ever see the Boolean.
            XtraMessageBox.Show("[SyncTable]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Copies the single local billmaster row with TrnasID = SOURCEID into the remote billmaster as
    ''' one insert. TrnasID is replaced with REMOTEID, and sync_id is set to SOURCEID, the value
    ''' IsDataExistInRemoteServer later searches on. If no local row exists, Rows(0) throws, and the
    ''' method shows the error and returns False.
    ''' </summary>
    Private Function SaveSyncBillMaster(REMOTEID As Integer, SOURCEID As Integer, LocalConn As MySqlConnection, remoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim tbexfields As String = ""
        Dim tbvalues As String = ""
        Dim tbcode As String = ""
        Dim dt As New DataTable
        Try
            dt = _commonfnc.GetData("select * from billmaster where (TrnasID=" & SOURCEID & ");", LocalConn, False)
            For Each tbc As DataColumn In dt.Columns
                tbexfields &= tbc.ColumnName & ","
                Select Case tbc.ColumnName.ToUpper
                    Case "TRNASID"
                        tbvalues &= REMOTEID & ","
                    Case "SYNC_ID"
                        tbvalues &= SOURCEID & ","
                    Case Else
                        ' Values are formatted by the first three letters of the column's .NET
                        ' type name. Int16/Int32/Int64 and Double go in bare, DateTime as a quoted
                        ' date, and Boolean through Val. Everything else, including Decimal
                        ' ("DEC") and String, goes in as an escaped, quoted string.
                        Select Case Mid(tbc.DataType.Name.ToUpper, 1, 3)
                            Case "INT", "DOU"
                                tbvalues &= dt.Rows(0)(tbc.ColumnName) & ","
                            Case "DAT"
                                ' The value is rewritten as yyyy/MM/dd, so only the date reaches
                                ' the remote row and any time part is dropped.
                                tbvalues &= "'" & Date.Parse(dt.Rows(0)(tbc.ColumnName)).ToString("yyyy/MM/dd") & "',"
                            Case "BOO"
                                tbvalues &= Val(dt.Rows(0)(tbc.ColumnName)) & ","
                            Case Else
                                tbvalues &= "'" & MySqlHelper.EscapeString(dt.Rows(0)(tbc.ColumnName).ToString()) & "',"
                        End Select
                End Select

            Next
            ' Drops the trailing comma appended after the last column name and the last value.
            tbexfields = Mid(tbexfields, 1, tbexfields.Length - 1)
            tbvalues = Mid(tbvalues, 1, tbvalues.Length - 1)
            ' The statement carries its own commit, so the master row is committed on the remote
            ' side before any child rows are copied.
            tbcode = "insert into `billmaster` (" & tbexfields & ") values (" & tbvalues & "); commit;"
            retval = _Services.ExecuteQuery(tbcode, True, remoteConn)
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveSyncBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Copies every bill_add_less_trans row whose billtransid is SOURCEID, one insert per row, with
    ''' billtransid repointed at REMOTEID. No rows counts as success. The loop stops at the first
    ''' failed insert and returns False, and rows inserted before it stay in place.
    ''' </summary>
    Private Function SaveSyncBillAddLess(REMOTEID As Integer, SOURCEID As Integer, localConn As MySqlConnection, remoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim tbexfields As String = ""
        Dim tbvalues As String = ""
        Dim tbcode As String = ""
        Dim dt As New DataTable
        Try
            dt = _commonfnc.GetData("select * from bill_add_less_trans where (billtransid=" & SOURCEID & ");", localConn, False)
            If dt.Rows.Count > 0 Then
                For Each rw As DataRow In dt.Rows
                    ' Both lists are reset for each row because each row becomes a separate insert
                    ' statement.
                    tbexfields = ""
                    tbvalues = ""
                    For Each tbc As DataColumn In dt.Columns
                        tbexfields &= tbc.ColumnName & ","
                        Select Case tbc.ColumnName.ToUpper
                            Case "TRNASID"
                                ' Instead of keeping the local TrnasID, a remote id is requested
                                ' from GetMaxNo for every row. Each request comes after the
                                ' previous row's insert has been committed.
                                tbvalues &= _commonfnc.GetMaxNo("bill_add_less_trans", "TrnasID", remoteConn, "") & ","
                            Case "BILLTRANSID"
                                tbvalues &= REMOTEID & ","
                            Case Else
                                Select Case Mid(tbc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU"
                                        tbvalues &= rw(tbc.ColumnName) & ","
                                    Case "DAT"
                                        tbvalues &= "'" & Date.Parse(rw(tbc.ColumnName)).ToString("yyyy/MM/dd") & "',"
                                    Case "BOO"
                                        tbvalues &= Val(rw(tbc.ColumnName)) & ","
                                    Case Else
                                        tbvalues &= "'" & MySqlHelper.EscapeString(rw(tbc.ColumnName).ToString()) & "',"
                                End Select
                        End Select

                    Next
                    tbexfields = Mid(tbexfields, 1, tbexfields.Length - 1)
                    tbvalues = Mid(tbvalues, 1, tbvalues.Length - 1)
                    tbcode = "insert into `bill_add_less_trans` (" & tbexfields & ") values (" & tbvalues & "); commit;"
                    retval = _Services.ExecuteQuery(tbcode, True, remoteConn)
                    If retval = False Then
                        Exit For
                    End If
                Next
            Else
                Return True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveSyncBillAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Copies the btrans rows of local bill SOURCEID in SrNo order, one insert each, setting
    ''' billtransid to REMOTEID. It does not ask the remote server for ids. It builds a text TrnasID
    ''' from the remote master id and a running row number, so item keys depend only on REMOTEID and
    ''' row order.
    ''' </summary>
    Private Function SaveSyncBillItems(REMOTEID As Integer, SOURCEID As Integer, localConn As MySqlConnection, remoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim tbexfields As String = ""
        Dim tbvalues As String = ""
        Dim tbcode As String = ""
        Dim dt As New DataTable
        Dim nSerial As Integer = 0
        Dim STrnasID As String = ""
        Try
            dt = _commonfnc.GetData("select * from btrans where (billtransid=" & SOURCEID & ") order by SrNo;", localConn, False)
            If dt.Rows.Count > 0 Then
                For Each rw As DataRow In dt.Rows
                    tbexfields = ""
                    tbvalues = ""
                    nSerial += 1
                    For Each tbc As DataColumn In dt.Columns
                        tbexfields &= tbc.ColumnName & ","
                        Select Case tbc.ColumnName.ToUpper
                            Case "TRNASID"
                                ' Example: with REMOTEID 57, the third row uses the formats
                                ' 000000000000 and 000, giving the key '000000000057.003'. nSerial
                                ' restarts at 1 on every call, and a 1000th row widens the suffix
                                ' to four digits.
                                STrnasID = Format(REMOTEID, Replace(Space(12), " ", "0")) & "." & Format(nSerial, Replace(Space(3), " ", "0"))
                                tbvalues &= "'" & STrnasID & "',"
                            Case "BILLTRANSID"
                                tbvalues &= REMOTEID & ","
                            Case Else
                                Select Case Mid(tbc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU"
                                        tbvalues &= rw(tbc.ColumnName) & ","
                                    Case "DAT"
                                        tbvalues &= "'" & Date.Parse(rw(tbc.ColumnName)).ToString("yyyy/MM/dd") & "',"
                                    Case "BOO"
                                        tbvalues &= Val(rw(tbc.ColumnName)) & ","
                                    Case Else
                                        tbvalues &= "'" & MySqlHelper.EscapeString(rw(tbc.ColumnName).ToString()) & "',"
                                End Select
                        End Select

                    Next
                    tbexfields = Mid(tbexfields, 1, tbexfields.Length - 1)
                    tbvalues = Mid(tbvalues, 1, tbvalues.Length - 1)
                    tbcode = "insert into `btrans` (" & tbexfields & ") values (" & tbvalues & "); commit;"
                    retval = _Services.ExecuteQuery(tbcode, True, remoteConn)
                    If retval = False Then
                        Exit For
                    End If
                Next
            Else
                Return True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveSyncBillItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Works like SaveSyncBillItems but for ctrans rows, with the same REMOTEID prefix and
    ''' numbering from 1. A voucher's first ctrans row and first btrans row therefore both get the
    ''' key ending .001, each in its own table.
    ''' </summary>
    Private Function SaveSyncChallanItems(REMOTEID As Integer, SOURCEID As Integer, localConn As MySqlConnection, remoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim tbexfields As String = ""
        Dim tbvalues As String = ""
        Dim tbcode As String = ""
        Dim dt As New DataTable
        Dim nSerial As Integer = 0
        Dim CTrnasID As String = ""
        Try
            dt = _commonfnc.GetData("select * from ctrans where (billtransid=" & SOURCEID & ") order by SrNo;", localConn, False)
            If dt.Rows.Count > 0 Then
                For Each rw As DataRow In dt.Rows
                    tbexfields = ""
                    tbvalues = ""
                    nSerial += 1
                    For Each tbc As DataColumn In dt.Columns
                        tbexfields &= tbc.ColumnName & ","
                        Select Case tbc.ColumnName.ToUpper
                            Case "TRNASID"
                                CTrnasID = Format(REMOTEID, Replace(Space(12), " ", "0")) & "." & Format(nSerial, Replace(Space(3), " ", "0"))
                                tbvalues &= "'" & CTrnasID & "',"
                            Case "BILLTRANSID"
                                tbvalues &= REMOTEID & ","
                            Case Else
                                Select Case Mid(tbc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU"
                                        tbvalues &= rw(tbc.ColumnName) & ","
                                    Case "DAT"
                                        tbvalues &= "'" & Date.Parse(rw(tbc.ColumnName)).ToString("yyyy/MM/dd") & "',"
                                    Case "BOO"
                                        tbvalues &= Val(rw(tbc.ColumnName)) & ","
                                    Case Else
                                        tbvalues &= "'" & MySqlHelper.EscapeString(rw(tbc.ColumnName).ToString()) & "',"
                                End Select
                        End Select

                    Next
                    tbexfields = Mid(tbexfields, 1, tbexfields.Length - 1)
                    tbvalues = Mid(tbvalues, 1, tbvalues.Length - 1)
                    tbcode = "insert into `ctrans` (" & tbexfields & ") values (" & tbvalues & "); commit;"
                    retval = _Services.ExecuteQuery(tbcode, True, remoteConn)
                    If retval = False Then
                        Exit For
                    End If
                Next
            Else
                Return True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveSyncChallanItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Copies the garretra rows for local bill SOURCEID, limited to the given company and menu type
    ''' and read in TrnasID order. GetMaxNo ids are therefore requested in the same order as the
    ''' local ids. billid is rewritten to REMOTEID. Empty input returns True, and the first failed
    ''' insert stops the loop.
    ''' </summary>
    Private Function SaveSyncAccount(REMOTEID As Integer, SOURCEID As Integer, MENUTYPE As Integer, COID As Integer, localConn As MySqlConnection, remoteConn As MySqlConnection) As Boolean
        Dim retval As Boolean = False
        Dim tbexfields As String = ""
        Dim tbvalues As String = ""
        Dim tbcode As String = ""
        Dim dt As New DataTable
        Try
            dt = _commonfnc.GetData("select * from garretra where (billid=" & SOURCEID & ") and (companyid=" & COID & ")  and (menutype=" & MENUTYPE & ") order by trnasid;", localConn, False)
            If dt.Rows.Count > 0 Then
                For Each rw As DataRow In dt.Rows
                    tbexfields = ""
                    tbvalues = ""
                    For Each tbc As DataColumn In dt.Columns
                        tbexfields &= tbc.ColumnName & ","
                        Select Case tbc.ColumnName.ToUpper
                            Case "TRNASID"
                                ' As with the add/less rows, a new id is requested for each row
                                ' after the earlier inserts of this loop were committed.
                                tbvalues &= _commonfnc.GetMaxNo("garretra", "TrnasID", remoteConn, "") & ","
                            Case "BILLID"
                                tbvalues &= REMOTEID & ","
                            Case Else
                                Select Case Mid(tbc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU"
                                        tbvalues &= rw(tbc.ColumnName) & ","
                                    Case "DAT"
                                        tbvalues &= "'" & Date.Parse(rw(tbc.ColumnName)).ToString("yyyy/MM/dd") & "',"
                                    Case "BOO"
                                        tbvalues &= Val(rw(tbc.ColumnName)) & ","
                                    Case Else
                                        tbvalues &= "'" & MySqlHelper.EscapeString(rw(tbc.ColumnName).ToString()) & "',"
                                End Select
                        End Select
                    Next
                    tbexfields = Mid(tbexfields, 1, tbexfields.Length - 1)
                    tbvalues = Mid(tbvalues, 1, tbvalues.Length - 1)
                    tbcode = "insert into `garretra` (" & tbexfields & ") values (" & tbvalues & "); commit;"
                    retval = _Services.ExecuteQuery(tbcode, True, remoteConn)
                    If retval = False Then
                        Exit For
                    End If
                Next
            Else
                Return True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveSyncAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Finds the remote billmaster copy of local voucher trnasid by matching sync_id together with
    ''' voucher number, company and menu type, and returns its remote trnasid. It returns 0 when no
    ''' row matches or when t is not BILLMASTER. SyncTable reads 0 as "not yet on the remote
    ''' server".
    ''' </summary>
    Private Function IsDataExistInRemoteServer(t As SYNC_TBLE, vhno As Integer, coid As Integer, menutype As Integer, trnasid As Integer, RemoteConn As MySqlConnection) As Integer
        Dim intRet As Integer = 0
        Dim str As String = ""
        Dim dt As New DataTable
        Try
            Select Case t
                Case SYNC_TBLE.BILLMASTER
                    str = "select trnasid from billmaster where (sync_id=" & trnasid & ") and (voucherno=" & vhno & ") and (coid=" & coid & ") and (menutype=" & menutype & ");"
                    dt = _commonfnc.GetData(str, RemoteConn, False)
                    If dt.Rows.Count > 0 Then
                        ' Only the first matching row is used. Val's Double result is converted to
                        ' Integer on assignment.
                        intRet = Val(dt.Rows(0)("trnasid"))
                    End If
            End Select
        Catch ex As Exception
            ' On any error this returns -1, which SyncTable reads as a failed sync: nothing is
            ' written or deleted and the queue entry is kept.
            intRet = -1
            XtraMessageBox.Show("[IsDataExistInRemoteServer]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return intRet
    End Function
End Class
