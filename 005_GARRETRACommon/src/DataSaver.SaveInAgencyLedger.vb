' Posts one bill or slip to the agency ledger as a pair of mirrored rows in garretra_agency, all
' inside one transaction on the caller's connection. Earlier rows for the same bill (purchase
' entries) or the same slip are looked up first. Their tallied flag, account year and posting date
' are carried over, and the old rows are deleted when asked. Without earlier rows, the account
' year comes from the database name. Group ids for both accounts are read from accountmaster, then
' the stored procedure runs twice with the accounts swapped and debit and credit reversed.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core


Partial Public Class DataSaver
    Inherits DtaSaverDispose

#Region " Financials - Accounts Ledgers "
    ''' <summary>
    ''' Returns True only after both inserts, and any delete, have been committed. Any exception
    ''' rolls everything back, shows a message box and returns False, so callers see no exception.
    ''' The connection must already be open for BeginTransaction to work.
    ''' </summary>
    Public Function SaveInAgencyLedger(ByVal ispurchaseentry As Boolean, ByVal ispartydebit As Boolean, ByVal deletesave As Boolean, ByVal voucherno As Long, _
                                        ByVal billid As Long, ByVal bill As String, ByVal actrnasid As Long, ByVal refactrnasid As Long, ByVal companyid As Integer, _
                                        ByVal menutype As Integer, ByVal acdate As String, ByVal amount As Double, ByVal paydays As Integer, ByVal chequeno As String, _
                                        ByVal chequedate As String, ByVal totalpcs As Integer, ByVal totalqty As Double, ByVal lessqty As Double, ByVal remarks As String, _
                                        ByVal userid As Integer, ByVal slips As String, ByVal partystatus As String, ByVal alcode As Integer, ByVal alrate As Double, _
                                        ByVal alonamount As Double, ByVal bcd As Long, eptid As Integer, rpbills As String, ByVal slipid As Long, _
                                        ByVal mysql_conn As MySqlConnection) As Boolean

        Dim nresult As Boolean = False
        Dim wclass As New comfunc
        Dim qrystring As String = ""
        Dim delstring As String = ""
        Dim osdt As DataTable = New DataTable
        Dim slipstring As String = ""
        ' These are defaults for a first posting: not tallied, and a posting date of today. The
        ' clearing date is never replaced, so every row gets today's date as its clearing date.
        Dim tallied As String = "0"
        Dim postdate As String = Now.ToString("yyyy/MM/dd")
        Dim cleardate As String = Now.ToString("yyyy/MM/dd")
        Dim maxno As Long = 0
        Dim mygroupid As Long = 0
        Dim refgroupid As Long = 0
        Dim acyear As String = ""
        Dim txn As MySqlTransaction = Nothing

        Try
            ' Purchase entries are keyed by billid and other entries by slipid, always within the
            ' same menutype. The same key drives both the lookup and the delete, so the removed
            ' rows are exactly the ones just read.
            If ispurchaseentry = True Then
                qrystring = "select * from garretra_agency where (billid=" & billid & ") and (menutype=" & menutype & ") limit 1;"
                delstring = "delete from garretra_agency where (billid=" & billid & ") and (menutype=" & menutype & ");"
            Else
                qrystring = "select * from garretra_agency where (slipid=" & slipid & ") and (menutype=" & menutype & ") limit 1;"
                delstring = "delete from garretra_agency where (slipid=" & slipid & ") and (menutype=" & menutype & ");"
            End If
            ' This lookup, like the group-id lookups, runs before or outside the transaction
            ' command objects, so it reads committed data only.
            osdt = wclass.GetData(qrystring, mysql_conn, False)
            txn = mysql_conn.BeginTransaction()

            ' Values from an earlier posting are reused so a re-save keeps its tallied state,
            ' account year and original posting date. When deletesave is False, the earlier rows
            ' stay and two more rows are added beside them.
            If osdt.Rows.Count > 0 Then
                slipstring = osdt.Rows(0).Item("slips")
                tallied = osdt.Rows(0).Item("tallied")
                acyear = osdt.Rows(0).Item("acyear")
                ' The stored value is reparsed through DateTime.Parse, which uses the current
                ' culture, and rewritten as yyyy/MM/dd.
                postdate = DateTime.Parse(osdt.Rows(0).Item("postingdate")).ToString("yyyy/MM/dd")
                If deletesave = True Then
                    Using DelCommand As MySqlCommand = New MySqlCommand(delstring, mysql_conn, txn)
                        DelCommand.ExecuteNonQuery()
                    End Using
                End If
            Else
                ' A first posting has no stored year, so it is worked out from the connection's
                ' database name.
                acyear = GetAccountYear(mysql_conn)
            End If

            ' An account missing from accountmaster yields group 0 rather than an error.
            mygroupid = GetAccountGroupID(actrnasid, mysql_conn)
            refgroupid = GetAccountGroupID(refactrnasid, mysql_conn)

            Using TxnCommand As MySqlCommand = New MySqlCommand("insert_garretra_agency", mysql_conn)
                TxnCommand.CommandType = CommandType.StoredProcedure
                TxnCommand.Transaction = txn
                ' The connection timeout in seconds is reused as the command timeout for each
                ' stored-procedure call.
                TxnCommand.CommandTimeout = mysql_conn.ConnectionTimeout
                ' Row 1 is posted from actrnasid's side and row 2 from refactrnasid's side, and
                ' prectype records which is which. For example, with amount 500 and ispartydebit
                ' True, row 1 has actrnasid with Dr 500 and Cr 0, and row 2 has refactrnasid with
                ' Dr 0 and Cr 500. The two rows therefore always balance.
                For I As Integer = 1 To 2
                    ' A separate id is fetched for each row, after the previous row's insert has
                    ' run.
                    maxno = wclass.GetMaxNo("garretra_agency", "trnasid", mysql_conn, "") 'get ID
                    TxnCommand.Parameters.AddWithValue("ptrnasid", maxno)
                    TxnCommand.Parameters.AddWithValue("pvoucherno", voucherno)
                    TxnCommand.Parameters.AddWithValue("pbillid", billid)
                    TxnCommand.Parameters.AddWithValue("pbill", bill)

                    If I = 1 Then
                        TxnCommand.Parameters.AddWithValue("pactrnasid", actrnasid)
                        TxnCommand.Parameters.AddWithValue("prefactrnasid", refactrnasid)
                        TxnCommand.Parameters.AddWithValue("pgcode", mygroupid)
                        TxnCommand.Parameters.AddWithValue("prefgcode", refgroupid)
                        If ispartydebit = True Then
                            TxnCommand.Parameters.AddWithValue("pdramount", amount)
                            TxnCommand.Parameters.AddWithValue("pcramount", 0)
                        Else
                            TxnCommand.Parameters.AddWithValue("pdramount", 0)
                            TxnCommand.Parameters.AddWithValue("pcramount", amount)
                        End If
                    Else
                        TxnCommand.Parameters.AddWithValue("pactrnasid", refactrnasid)
                        TxnCommand.Parameters.AddWithValue("prefactrnasid", actrnasid)
                        TxnCommand.Parameters.AddWithValue("pgcode", refgroupid)
                        TxnCommand.Parameters.AddWithValue("prefgcode", mygroupid)
                        If ispartydebit = True Then
                            TxnCommand.Parameters.AddWithValue("pdramount", 0)
                            TxnCommand.Parameters.AddWithValue("pcramount", amount)
                        Else
                            TxnCommand.Parameters.AddWithValue("pdramount", amount)
                            TxnCommand.Parameters.AddWithValue("pcramount", 0)
                        End If
                    End If

                    TxnCommand.Parameters.AddWithValue("pcompanyid", companyid)
                    TxnCommand.Parameters.AddWithValue("pmenutype", menutype)
                    TxnCommand.Parameters.AddWithValue("prectype", I)
                    ' An acdate or chequedate that cannot be parsed throws here, which sends
                    ' control to the rollback path.
                    TxnCommand.Parameters.AddWithValue("pacdate", DateTime.Parse(acdate).ToString("yyyy/MM/dd"))
                    TxnCommand.Parameters.AddWithValue("ppaydays", paydays)
                    TxnCommand.Parameters.AddWithValue("pchequeno", chequeno)
                    TxnCommand.Parameters.AddWithValue("pchequedate", DateTime.Parse(chequedate).ToString("yyyy/MM/dd"))
                    TxnCommand.Parameters.AddWithValue("ptotalpcs", totalpcs)
                    TxnCommand.Parameters.AddWithValue("ptotalqty", totalqty)
                    TxnCommand.Parameters.AddWithValue("plessqty", lessqty)
                    ' Remarks are stored trimmed. A Nothing value would throw at this point.
                    TxnCommand.Parameters.AddWithValue("premarks", remarks.Trim)
                    TxnCommand.Parameters.AddWithValue("ptallied", tallied)
                    TxnCommand.Parameters.AddWithValue("puserid", userid)
                    TxnCommand.Parameters.AddWithValue("ppostingdate", DateTime.Parse(postdate).ToString("yyyy/MM/dd"))
                    TxnCommand.Parameters.AddWithValue("pslips", slips)
                    TxnCommand.Parameters.AddWithValue("pclearingdate", DateTime.Parse(cleardate).ToString("yyyy/MM/dd"))
                    TxnCommand.Parameters.AddWithValue("ppartystatus", partystatus)
                    TxnCommand.Parameters.AddWithValue("palcode", alcode)
                    TxnCommand.Parameters.AddWithValue("palrate", alrate)
                    TxnCommand.Parameters.AddWithValue("palonamount", alonamount)
                    TxnCommand.Parameters.AddWithValue("pbcd", bcd)
                    TxnCommand.Parameters.AddWithValue("peptid", eptid)
                    TxnCommand.Parameters.AddWithValue("pacyear", acyear)
                    TxnCommand.Parameters.AddWithValue("prpbills", rpbills)
                    TxnCommand.Parameters.AddWithValue("pslipid", slipid)

                    TxnCommand.ExecuteNonQuery()
                    ' AddWithValue appends to the collection. Without clearing, the second pass
                    ' would add every parameter name a second time.
                    TxnCommand.Parameters.Clear()
                Next
            End Using
            ' The delete and both inserts become visible together or not at all.
            txn.Commit()
            nresult = True
        Catch ex As Exception
            nresult = False
            ' txn is still Nothing if the failure happened before BeginTransaction, such as in the
            ' first lookup. Errors raised by Rollback itself are swallowed so that the original
            ' message is the one shown.
            If Not IsNothing(txn) Then
                Try
                    txn.Rollback()
                Catch
                End Try
            End If
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - SaveInAgencyLedger]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Disposal runs whether the function commits or fails.
            If Not IsNothing(txn) Then txn.Dispose()
            If Not IsNothing(osdt) Then osdt.Dispose()
            wclass = Nothing
        End Try
        Return nresult
    End Function
#End Region

#Region "Misc Functions - Account"
    ''' <summary>
    ''' Reads the acgrpid of one account by its trnasid. It returns 0 when no row matches or when
    ''' the query fails, and a failure only shows a message, so the caller carries on with 0.
    ''' </summary>
    Private Function GetAccountGroupID(ByVal account_id As Long, ByVal mysql_conn As MySqlConnection) As Long
        Dim groupid As Long = 0
        Dim osdt As DataTable = New DataTable
        Dim qrystring As String = ""
        Dim wclass As New comfunc
        Try
            qrystring = "select acgrpid from accountmaster where (trnasid=" & account_id & ");"
            osdt = wclass.GetData(qrystring, mysql_conn, False)
            If osdt.Rows.Count > 0 Then
                ' Only the first matching row is used.
                groupid = osdt.Rows(0).Item("acgrpid")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - GetAccountGroupID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(osdt) Then osdt.Dispose()
            wclass = Nothing
        End Try

        Return groupid
    End Function
    ''' <summary>
    ''' Derives the account year from the current database name alone, with no table read. It is
    ''' called only when no earlier posting supplies a year.
    ''' </summary>
    Private Function GetAccountYear(ByVal mysql_conn As MySqlConnection) As String
        Dim acyear As String = ""
        ' Every occurrence of "garretra" is removed from the name, case-sensitively.
        Dim dwithoutsas As String = mysql_conn.Database.Replace("garretra", "")
        Try
            ' The first eight remaining characters become two four-character parts. For example,
            ' "garretra20232024" gives "2023-2024". A shorter name throws, shows the message and
            ' returns an empty string.
            acyear = dwithoutsas.Substring(0, 4) & "-" & dwithoutsas.Substring(4, 4)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - GetAccountYear]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The result is an empty string if the name was too short.
        Return acyear
    End Function
#End Region

End Class
