' Saves GST item-wise add/less rows and their accounting postings, a salesman master entry, a
' company's email settings and return-goods links to invoices, and deletes synced vouchers and
' sync entries. The inserts follow the same schema-driven pattern as the other DataSaver saves.
' GetSchema gives the column list, GetMaxNo gives new ids, and each column is filled from a Case
' or from GetDefaultColumnValue before one "...; commit;" script goes to _Services.ExecuteQuery.
' The item-wise path runs in two passes over the same DataTable: SaveItemwiseGSTData writes
' bill_add_less_trans rows, and SaveGSTItemwiseAccounts posts each row with a positive rate
' through SaveGARRETRA. SaveRGTransactions instead uses a parameterised MySqlCommand to insert or
' update billrg.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Enumerations
Imports GARRETRA.Structures
Imports DevExpress.XtraEditors


Partial Public Class DataSaver : Inherits DtaSaverDispose

    ''' <summary>
    ''' Only SYNC_TBLE.BILLMASTER has a case. Any other value leaves the query empty and returns
    ''' False. For a bill, the script removes the header and the child rows keyed by billtransid,
    ''' plus the garretra rows matching billid, menutype and companyid. Each delete carries its own
    ''' commit, so they are not applied as one unit.
    ''' </summary>
    Private Function DeleteRemoteVoucher(t As Enumerations.SYNC_TBLE, trnasid As Integer, MENUTYPE As Integer, COID As Integer, RemoteConn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim IsDeleted As Boolean = False
        Dim query As String = ""
        Try
            Select Case t
                Case SYNC_TBLE.BILLMASTER
                    query = "delete from billmaster where (trnasid=" & trnasid & "); commit;"
                    query &= "delete from bill_add_less_trans where (billtransid=" & trnasid & "); commit;"
                    query &= "delete from btrans where (billtransid=" & trnasid & "); commit;"
                    query &= "delete from ctrans where (billtransid=" & trnasid & "); commit;"
                    query &= "delete from garretra where (billid=" & trnasid & ") and (menutype=" & MENUTYPE & ") and (companyid=" & COID & "); commit;"
                    IsDeleted = _Services.ExecuteQuery(query, True, RemoteConn)

            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteRemoteVoucher]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return IsDeleted
    End Function

    ''' <summary>
    ''' Removes a single sync row by its trnasid on the local connection. SaveSync assigns that
    ''' trnasid with GetMaxNo.
    ''' </summary>
    Private Function DeleteSyncSource(SYNC_TRNASID As Integer, localConn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim IsDeleted As Boolean = False
        Dim query As String = ""
        Try
            query = "delete from sync where (trnasid=" & SYNC_TRNASID & "); commit;"
            IsDeleted = _Services.ExecuteQuery(query, True, localConn)
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteSyncSource]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return IsDeleted
    End Function

    ''' <summary>
    ''' Saves the rows in table order. At the first row that fails it leaves the loop through Exit
    ''' Try and returns False, and rows saved before it stay committed. An empty table returns True,
    ''' because blnsaved starts as True.
    ''' </summary>
    Public Function SaveItemwiseGSTData(coid As Integer, d As DataTable, mysqlConn As MySqlConnection) As Boolean
        Dim blnsaved As Boolean = True
        Try
            For Each r As DataRow In d.Rows
                If Not SaveGSTItemwiseData(coid, r, mysqlConn) Then
                    blnsaved = False
                    Exit Try
                Else
                    blnsaved = True
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SaveItemwiseGSTData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            blnsaved = False
        End Try
        Return blnsaved
    End Function

    ''' <summary>
    ''' Inserts one bill_add_less_trans row from a source row. The source row must have the columns
    ''' billtransid, description, rateamount, onamount, amount, altransid, actransid, behavior and
    ''' gst_cess. If one is missing, the indexer throws and the method returns False. CALWITHBILL is
    ''' always "1", TTYPE is always "ITEM", and COMPANYID comes from coid.
    ''' </summary>
    Private Function SaveGSTItemwiseData(coid As Integer, dr As DataRow, mysqlConn As MySqlConnection) As Boolean
        Dim saved As Boolean = False
        Dim query As String = ""
        Dim newTable As New DataTable
        Dim valuesstring As String = ""
        Dim qheader As String = ""
        Dim MaxNo As Integer = 0
        Dim MaxNoSrw As Integer = 0
        Try
            newTable = _Services.GetSchema("bill_add_less_trans", mysqlConn.Database, mysqlConn).Tables(0)
            MaxNo = _Services.GetMaxNo("bill_add_less_trans", "trnasid", "", mysqlConn)
            ' Both numbers are read again for every row. SrNo is counted only within this bill
            ' through the BillTransID filter, while trnasid is counted over the whole table.
            ' Because each insert commits before the next row, consecutive rows get fresh numbers.
            MaxNoSrw = _Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & dr("billtransid"), mysqlConn)
            query = ""
            valuesstring = ""
            qheader = "insert into `bill_add_less_trans` ("
            For Each r As DataRow In newTable.Rows
                qheader &= "`" & r("colname").ToString.ToLower & "`,"
            Next
            qheader = Mid(qheader, 1, qheader.Length - 1) & ") values ("


            For Each rw As DataRow In newTable.Rows
                Select Case rw("colname").ToString.ToUpper
                    Case "TRNASID"
                        valuesstring &= GetValueToSave(rw("colname"), MaxNo, newTable) & ","
                    Case "BILLTRANSID"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("billtransid"), newTable) & ","
                    Case "SRNO"
                        valuesstring &= GetValueToSave(rw("COLNAME"), MaxNoSrw, newTable) & ","
                    Case "DESCRIPTION"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("description"), newTable) & ","
                    Case "POSTINACCOUNT"
                        ' The flag is "0" when Val gives zero and "1" otherwise. For example,
                        ' "0.00" gives 0 and "18" gives 1. A negative rate is flagged 1 here, but
                        ' SaveGSTItemwiseAccounts posts only rates above zero.
                        If Val(dr("rateamount")) = 0 Then
                            valuesstring &= GetValueToSave(rw("COLNAME"), "0", newTable) & ","
                        Else
                            valuesstring &= GetValueToSave(rw("COLNAME"), "1", newTable) & ","
                        End If
                    Case "RATEAMOUNT"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("rateamount"), newTable) & ","
                    Case "ONAMOUNT"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("onamount"), newTable) & ","
                    Case "AMOUNT"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("amount"), newTable) & ","

                    Case "ALTRANSID"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("altransid"), newTable) & ","
                    Case "ACTRANSID"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("actransid"), newTable) & ","
                    Case "BEHAVIOR"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("behavior"), newTable) & ","
                    Case "CALWITHBILL"
                        valuesstring &= GetValueToSave(rw("COLNAME"), "1", newTable) & ","
                    Case "COMPANYID"
                        valuesstring &= GetValueToSave(rw("COLNAME"), coid, newTable) & ","
                    Case "TTYPE"
                        valuesstring &= GetValueToSave(rw("COLNAME"), "ITEM", newTable) & ","
                    Case "GST_CESS"
                        valuesstring &= GetValueToSave(rw("COLNAME"), dr("gst_cess"), newTable) & ","
                    Case Else
                        valuesstring &= GetDefaultColumnValue(rw("colname").ToString, newTable) & ","
                End Select
            Next
            valuesstring = Mid(valuesstring, 1, valuesstring.Length - 1) & "); commit;"
            query = qheader & vbCr & valuesstring
            saved = _Services.ExecuteQuery(query, True, mysqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveGSTItemwiseData (Private)]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            saved = False
        Finally
            If Not IsNothing(newTable) Then newTable.Dispose()
        End Try
        Return saved
    End Function

    ''' <summary>
    ''' Posts each row whose rateamount is above zero through SaveGARRETRA, using the row's
    ''' actransid, altransid, rateamount, onamount and amount together with the bill's details.
    ''' PartyDebit and SinglePosting are passed through unchanged. The first failed posting leaves
    ''' the loop with False, and earlier postings are not undone. acdate goes through Date.Parse, so
    ''' text that cannot be parsed throws and returns False.
    ''' </summary>
    Public Function SaveGSTItemwiseAccounts(PartyDebit As Boolean, d As DataTable, billid As Integer, voucherno As Integer, billno As String, partyid As Integer, companyid As Integer, menutype As Integer, acdate As String, UserID As Integer, acyear As String, mysqlConn As MySqlConnection, Optional SinglePosting As Boolean = False) As Boolean
        Dim saved As Boolean = False
        Try
            For Each r As DataRow In d.Rows
                If Val(r("rateamount")) > 0 Then
                    If Not SaveGARRETRA(billid, PartyDebit, menutype, voucherno, billno, "", partyid, CInt(r("actransid")), CInt(r("altransid")), CDbl(r("rateamount")), CDbl(r("onamount")), CDbl(r("amount")), companyid, Date.Parse(acdate), 0, 0, "", "", UserID, acyear, "", "0", mysqlConn, False, True, "", 2, "", 0, SinglePosting) Then
                        Exit Try
                    End If
                End If
            Next
            saved = True
        Catch ex As Exception
            saved = False
            XtraMessageBox.Show("[SaveGSTItemwiseData (Private)]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return saved
    End Function

    ''' <summary>
    ''' Get-or-create: returns the TrnasID of an existing salesman with this SNAME. Otherwise it
    ''' inserts one under a new GetMaxNo id and returns that id, or 0 if the insert fails. The
    ''' lookup uses SNAME as given, while the insert stores it trimmed and upper-cased.
    ''' </summary>
    Public Function SaveSalesManMaster(SNAME As String, SCODE As String, mysqlConn As MySqlConnection) As Integer
        Dim MaxNo As Integer = 0
        Dim query As String = ""
        Dim newTable As New DataTable
        Dim valuesstring As String = ""
        Dim qheader As String = ""
        Dim ExistTrnasId As Integer = 0
        Try
            ExistTrnasId = _commonfnc.IsEntryExist("salesman", "TrnasID", "SNAME", SNAME, mysqlConn, "")
            If ExistTrnasId > 0 Then
                ' Returning from inside the Try still runs the Finally, which disposes the unused
                ' empty newTable.
                Return ExistTrnasId
            End If
            newTable = _Services.GetSchema("salesman", mysqlConn.Database, mysqlConn).Tables(0)
            MaxNo = _Services.GetMaxNo("salesman", "trnasid", "", mysqlConn)
            ExistTrnasId = MaxNo
            query = ""
            valuesstring = ""
            qheader = "insert into salesman ("
            For Each r As DataRow In newTable.Rows
                qheader &= "`" & r("colname").ToString.ToLower & "`,"
            Next
            qheader = Mid(qheader, 1, qheader.Length - 1) & ") values ("


            For Each rw As DataRow In newTable.Rows
                Select Case rw("colname").ToString.ToUpper
                    Case "TRNASID"
                        valuesstring &= GetValueToSave(rw("colname"), MaxNo, newTable) & ","
                    Case "SNAME"
                        valuesstring &= GetValueToSave(rw("colname"), SNAME.Trim.ToUpper, newTable) & ","
                    Case "SCODE"
                        valuesstring &= GetValueToSave(rw("colname"), SCODE.Trim.ToUpper, newTable) & ","
                    Case Else
                        valuesstring &= GetDefaultColumnValue(rw("colname").ToString, newTable) & ","
                End Select
            Next
            valuesstring = Mid(valuesstring, 1, valuesstring.Length - 1) & "); commit;"
            query = qheader & vbCr & valuesstring
            ' A failed insert changes the result from the new id to 0.
            If Not _Services.ExecuteQuery(query, True, mysqlConn) Then
                ExistTrnasId = 0
                Exit Try
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SaveSalesManMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ExistTrnasId = 0
        Finally
            If Not IsNothing(newTable) Then newTable.Dispose()
        End Try
        Return ExistTrnasId
    End Function

    ''' <summary>
    ''' Replaces the company's email row in the defaultsas schema. It deletes by COID and inserts in
    ''' one transaction script. The schema is read from "defaultsas" rather than from the
    ''' connection's own database. CNAME is upper-cased and MAILID trimmed before saving.
    ''' </summary>
    Public Function SaveEmailSettings(CNAME As String, MAILID As String, SMTP As String, PASSW As String, SMTP_AUTH As String, SMTP_PORT As Integer, SSL_REQ As String, COID As Integer, mysqlConn As MySqlConnection) As Boolean
        Dim saved As Boolean = False
        Dim query As String = ""
        Dim newTable As New DataTable
        Dim valuesstring As String = ""
        Dim qheader As String = ""
        Try
            ' The wait cursor is set back to the default in the Finally, on both success and
            ' failure.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            query = "start transaction; delete from defaultsas.email where (coid=" & COID & ");"
            Dim deleteQuery As String = query
            newTable = _Services.GetSchema("email", "defaultsas", mysqlConn).Tables(0)
            query = ""
            valuesstring = ""
            qheader = "insert into `defaultsas`.`email` ("
            For Each r As DataRow In newTable.Rows
                qheader &= "`" & r("colname").ToString.ToLower & "`,"
            Next
            qheader = Mid(qheader, 1, qheader.Length - 1) & ") values ("


            For Each rw As DataRow In newTable.Rows
                Select Case rw("colname").ToString.ToUpper
                    Case "CNAME"
                        valuesstring &= GetValueToSave(rw("colname"), CNAME.ToUpper, newTable) & ","
                    Case "MAILID"
                        valuesstring &= GetValueToSave(rw("colname"), MAILID.Trim, newTable) & ","
                    Case "SMTP"
                        valuesstring &= GetValueToSave(rw("colname"), SMTP, newTable) & ","
                    Case "PASSW"
                        valuesstring &= GetValueToSave(rw("colname"), PASSW, newTable) & ","
                    Case "SMTP_AUTH"
                        valuesstring &= GetValueToSave(rw("colname"), SMTP_AUTH, newTable) & ","
                    Case "SMTP_PORT"
                        valuesstring &= GetValueToSave(rw("colname"), SMTP_PORT, newTable) & ","
                    Case "SSL_REQ"
                        valuesstring &= GetValueToSave(rw("colname"), SSL_REQ, newTable) & ","
                    Case "COID"
                        valuesstring &= GetValueToSave(rw("colname"), COID, newTable) & ","
                    Case Else
                        valuesstring &= GetDefaultColumnValue(rw("colname").ToString, newTable) & ","
                End Select
            Next
            valuesstring = Mid(valuesstring, 1, valuesstring.Length - 1) & "); commit;"
            ' The delete, the column list and the values form one script, so the old row is
            ' removed only when the new row commits with it.
            query = deleteQuery & vbCr & qheader & vbCr & valuesstring
            saved = _Services.ExecuteQuery(query, True, mysqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveEmailSettings]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' A rollback is sent whenever saved is False: when ExecuteQuery reports failure, and
            ' also when an exception happened before any script was sent.
            If Not saved Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
            If Not IsNothing(newTable) Then newTable.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return saved
    End Function


    ''' <summary>
    ''' Keeps one billrg row per pair of original invoice and note. It updates the row when one
    ''' exists and otherwise inserts a row under a new trnasid. Values go in as command parameters,
    ''' not concatenated text.
    ''' </summary>
    Public Function SaveRGTransactions(transactiontype As String, noteid As Integer, originalinvoiceid As Integer, originalinvoiceno As String, originalinvoicedate As String, value As Double, ByVal mysqlConn As MySqlConnection) As Boolean
        Dim saved As Boolean = False
        Dim query As String = ""
        Dim trnasid As Object = Nothing
        Try
            '--Getting existing Trnasid / New Trnasid--
            trnasid = _commonfnc.IsEntryExist("billrg", "trnasid", "billid=" & originalinvoiceid & " and rgvhid=" & noteid, mysqlConn)
            ' This IsEntryExist call is tested for Nothing, not for a positive id as in
            ' SaveSalesManMaster. Any returned value, including 0, takes the update branch.
            If IsNothing(trnasid) Then
                trnasid = _commonfnc.GetMaxNo("billrg", "trnasid", mysqlConn, "")
                query = "insert into billrg (trnasid,billid,billno,rg_paid,rgp_dt,tr_type,rgvhid) values (@trnasid, @billid, @billno, @rg_paid, @rgp_dt, @tr_type, @rgvhid); commit;"
            Else
                query = "update billrg set billid=@billid,billno=@billno,rg_paid=@rg_paid,rgp_dt=@rgp_dt,tr_type=@tr_type,rgvhid=@rgvhid where (trnasid=@trnasid); commit;"
            End If
            '--Ends Getting existing Trnasid / New Trnasid--

            '--Querying Data--
            Using cmdSaver As New MySqlCommand(query, mysqlConn)
                cmdSaver.Parameters.AddWithValue("@trnasid", trnasid)
                cmdSaver.Parameters.AddWithValue("@billid", originalinvoiceid)
                cmdSaver.Parameters.AddWithValue("@billno", originalinvoiceno)
                cmdSaver.Parameters.AddWithValue("@rg_paid", value)
                ' The invoice date is parsed with the current culture and rewritten as
                ' year/month/day. Text that cannot be parsed throws, and the method returns False.
                cmdSaver.Parameters.AddWithValue("@rgp_dt", Date.Parse(originalinvoicedate).ToString("yyyy/MM/dd"))
                cmdSaver.Parameters.AddWithValue("@tr_type", transactiontype)
                cmdSaver.Parameters.AddWithValue("@rgvhid", noteid)
                ' saved becomes True once ExecuteNonQuery returns without an exception. The
                ' affected-row count is not checked.
                cmdSaver.ExecuteNonQuery()
                saved = True
            End Using
            '--Ends Querying Data--
        Catch ex As Exception
            saved = False
            XtraMessageBox.Show("[DataSaver : SaveRGTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return saved
    End Function

    Public Function GetTotalRGAmountofInvoice(OriginalInvoiceID As Integer, mysqlConn As MySqlConnection, Optional NoteID As Integer = 0) As Double
        Dim totalRGAmount As Double = 0.0
        Dim query As String = ""
        Try
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : GetTotalRGAmountofInvoice]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return totalRGAmount
    End Function
End Class
