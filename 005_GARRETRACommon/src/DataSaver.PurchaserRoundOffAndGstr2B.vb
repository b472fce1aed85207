' Stores purchaser-to-party assignment periods, automatic round-off ledger postings, contacts and
' rows of the gstr2b_xl table, and reads those rows back for matching. Every method runs on a
' MySqlConnection the caller has already opened. Errors are caught and shown in a DevExpress
' message box instead of being thrown. SaveRoundOff calls AddRoundOffAccount, which calls
' AddAccountGroup, so the round-off group and account are created the first time they are needed
' and found again later by the code SYS-ROF. For gstr2b_xl, SaveGstr2BXLFileData inserts rows,
' IsXL2BDataExisted checks for them, the summary and view methods read them by tax period,
' company, document type and flag, and Update2BXLFlag changes the flag that those reads filter on.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Interface
Imports GARRETRA.Validator.Interface
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Partial Public Class DataSaver
    Inherits DtaSaverDispose
    ''' <summary>
    ''' Writes one purcher_trans row, building the INSERT from the table's live column list so that
    ''' columns added later still get a value. The result is True only when the final INSERT
    ''' succeeds. A failed UPDATE in the change path, or any exception, gives False.
    ''' </summary>
    Public Function SavePurchaserData(ByVal ChangePurchaser As Boolean, trnsactionid As Integer, new_purchaserid As Integer, partyid As Integer, frmDate As String, toDate As String, mysqlConn As MySqlConnection) As Boolean
        Dim flg As Boolean = False
        Dim query As String = ""
        Dim billdetailquery As String = ""
        Dim dt As New DataTable
        Dim colvalue As String = ""
        Dim totquery As String = ""
        Dim transactionid As Integer = 0
        Try
            ' Each schema row carries a "colname" field, and both loops below walk these rows in
            ' the same order. Because of that, the column list and the value list line up one to
            ' one.
            dt = _Services.GetSchema("purcher_trans", mysqlConn.Database, mysqlConn).Tables(0)
            Select Case ChangePurchaser
                Case False
                    ' When an existing id is passed, the old row is deleted and then re-inserted
                    ' under the same id. For example, trnsactionid 15 deletes row 15 and then
                    ' writes a new row 15 with the new values.
                    If trnsactionid > 0 Then
                        transactionid = trnsactionid
                        _Services.ExecuteQuery("delete from purcher_trans where (trnasid=" & trnsactionid & "); commit;", True, mysqlConn)
                    Else
                        ' A new assignment takes its id from GetMaxNo before the insert.
                        transactionid = _Services.GetMaxNo("purcher_trans", "trnasid", "", mysqlConn)
                    End If
                    billdetailquery = ""
                    colvalue = ""
                    totquery = "insert into `purcher_trans` ("
                    For Each row As DataRow In dt.Rows
                        totquery += "`" & row("colname").ToString.ToLower & "`,"
                    Next
                    ' Mid cuts off the trailing comma. With columns trnasid and acid the text
                    ' becomes "insert into `purcher_trans` (`trnasid`,`acid`) values (".
                    totquery = Mid(totquery, 1, totquery.Length - 1) & ") values ("
                    For Each row As DataRow In dt.Rows
                        ' Column names are compared in upper case, so schema names in any case
                        ' match. Columns not listed here get the value from GetDefaultColumnValue.
                        Select Case row("colname").ToString.ToUpper
                            Case "TRNASID"
                                colvalue += GetValueToSave(row("colname"), transactionid, dt) & ","
                            Case "PUSRMSTID"
                                colvalue += GetValueToSave(row("colname"), new_purchaserid, dt) & ","
                            Case "ACID"
                                colvalue += GetValueToSave(row("colname"), partyid, dt) & ","
                            Case "FRMDT"
                                colvalue += GetValueToSave(row("colname"), frmDate, dt) & ","
                            Case "TODT"
                                colvalue += GetValueToSave(row("colname"), toDate, dt) & ","
                            Case "FLG"
                                ' Every newly written assignment starts with flag N. The change
                                ' path later marks closed ones with C.
                                colvalue += GetValueToSave(row("colname"), "N", dt) & ","
                            Case Else
                                colvalue += GetDefaultColumnValue(row("colname").ToString, dt) & ","
                        End Select
                    Next
                    ' The last comma is removed, the value list is closed, and a commit is added
                    ' so the insert is kept as soon as it runs.
                    colvalue = Mid(colvalue, 1, colvalue.Length - 1) & "); commit;"
                    billdetailquery = totquery & vbCr & colvalue
                    flg = _Services.ExecuteQuery(billdetailquery, True, mysqlConn)
                Case True
                    ' The old period ends one day before the new frmDate, so the closed row and
                    ' the new row never cover the same day. Date.Parse reads frmDate using the
                    ' current culture.
                    Dim transferdate As String = DateAdd(DateInterval.Day, -1, Date.Parse(frmDate)).ToString("yyyy/MM/dd")
                    ' The previous row is kept as history: its end date is set and its flag
                    ' becomes C instead of being deleted.
                    billdetailquery = "update purcher_trans set todt='" & transferdate & "',flg='C' where (trnasid=" & trnsactionid & "); commit;"
                    ' The new row is inserted only if the closing UPDATE succeeded. If it failed,
                    ' flg stays False.
                    If _Services.ExecuteQuery(billdetailquery, True, mysqlConn) Then
                        ' Unlike the edit path, the new period gets a fresh id, so the closed row
                        ' and the new row both remain.
                        transactionid = _Services.GetMaxNo("purcher_trans", "trnasid", "", mysqlConn)
                        billdetailquery = ""
                        colvalue = ""
                        totquery = "insert into `purcher_trans` ("
                        For Each row As DataRow In dt.Rows
                            totquery += "`" & row("colname").ToString.ToLower & "`,"
                        Next
                        totquery = Mid(totquery, 1, totquery.Length - 1) & ") values ("
                        For Each row As DataRow In dt.Rows
                            Select Case row("colname").ToString.ToUpper
                                Case "TRNASID"
                                    colvalue += GetValueToSave(row("colname"), transactionid, dt) & ","
                                Case "PUSRMSTID"
                                    colvalue += GetValueToSave(row("colname"), new_purchaserid, dt) & ","
                                Case "ACID"
                                    colvalue += GetValueToSave(row("colname"), partyid, dt) & ","
                                Case "FRMDT"
                                    colvalue += GetValueToSave(row("colname"), frmDate, dt) & ","
                                Case "TODT"
                                    colvalue += GetValueToSave(row("colname"), toDate, dt) & ","
                                Case "FLG"
                                    colvalue += GetValueToSave(row("colname"), "N", dt) & ","
                                Case Else
                                    colvalue += GetDefaultColumnValue(row("colname").ToString, dt) & ","
                            End Select
                        Next
                        colvalue = Mid(colvalue, 1, colvalue.Length - 1) & "); commit;"
                        billdetailquery = totquery & vbCr & colvalue
                        flg = _Services.ExecuteQuery(billdetailquery, True, mysqlConn)

                    End If
            End Select
        Catch ex As Exception
            flg = False
            XtraMessageBox.Show("[DataSaver : SavePurchaserData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The schema table is disposed whether the save worked or not.
            dt.Dispose()
        End Try
        Return flg
    End Function
    ''' <summary>
    ''' Posts or removes the automatic round-off entry for one bill. flg starts at True, so a zero
    ''' amount, a missing round-off account or an exception after a successful step all return True.
    ''' </summary>
    Public Function SaveRoundOff(billid As Integer, refacid As Integer, menutype As Integer, voucherno As Integer, billno As String, amount As Double, companyid As Integer, acdate As String, acyear As String, mysqlconn As MySqlConnection, IsPurchase As Boolean, accountposting As Boolean) As Boolean
        Dim flg As Boolean = True
        Dim trans_id As Integer = 0
        Dim colid As Boolean = False
        ' The date is parsed before the Try block. An acdate that cannot be parsed therefore
        ' raises to the caller instead of showing the message box.
        Dim ledgerdate As Date = Date.Parse(acdate)
        Dim acname As String = "Auto round off entry of voucher no." & voucherno.ToString
        Try
            ' When posting is off, every garretra row for this bill, menu type and company is
            ' deleted. The return value reports whether that delete worked.
            If Not accountposting Then
                Dim query As String = "delete from garretra where (menutype=" & menutype & ") and (billid=" & billid & ") and (companyid=" & companyid & "); commit;"
                flg = _commonfnc.ExecuteQry(query, mysqlconn)
            Else
                ' A zero difference writes nothing and leaves any earlier rows in place.
                If amount <> 0 Then
                    trans_id = AddRoundOffAccount(mysqlconn)
                    If trans_id <> 0 Then
                        ' The sign of the difference and the kind of bill together choose colid. A
                        ' sale with -0.35 gives True, a sale with 0.35 gives False, and a purchase
                        ' reverses both cases.
                        If Not IsPurchase Then
                            If amount < 0 Then
                                colid = True
                            Else
                                colid = False
                            End If
                        Else
                            If amount < 0 Then
                                colid = False
                            Else
                                colid = True
                            End If
                        End If
                        ' The amount is rounded to two decimals with halves moved away from zero,
                        ' and then the sign is dropped because colid already carries the
                        ' direction. For example, -0.125 becomes -0.13 and then 0.13.
                        amount = Math.Round(amount, 2, MidpointRounding.AwayFromZero)
                        amount = Math.Abs(amount)
                        ' The round-off account id, refacid, the rounded absolute amount, colid
                        ' and the generated narration acname (passed twice) go to SaveGARRETRA.
                        ' Its result becomes the return value.
                        flg = SaveGARRETRA(billid, colid, menutype, voucherno, billno, "", trans_id, refacid, 0, 0.0, 0.0, amount, companyid, ledgerdate, 0, 0.0, acname, acname, -1, acyear, "", "1", mysqlconn, False, True, "", 1, "", 0, True)
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SaveRoundOff]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flg
    End Function
    ''' <summary>
    ''' Returns the accountmaster id of the SYS-ROF account and creates it on first use. It returns
    ''' 0 if an exception occurs before the id is set, and SaveRoundOff skips posting in that case.
    ''' </summary>
    Private Function AddRoundOffAccount(mysqlconn As MySqlConnection) As Integer
        Dim trans_Id As Integer = 0
        Dim query As String = ""
        Dim acgrpcode As String = "SYS-ROF"
        Dim actypegrpid As Integer = 0
        Try
            ' The lookup is by accode, so at most one round-off account is created per database,
            ' as long as the SYS-ROF code is not changed.
            trans_Id = _commonfnc.IsEntryExist("accountmaster", "trnasid", "accode='" & acgrpcode & "'", mysqlconn)
            If Val(trans_Id) = 0 Then
                ' The group is made sure to exist before the account row that refers to it. If
                ' AddAccountGroup fails it returns 0, and that 0 is stored in actypegrpid.
                actypegrpid = AddAccountGroup(mysqlconn)
                query = "insert into accountmaster (trnasid,acgrpid,actype,acname,remark,accode,ac_tr_type,actypegrpid) values (@trnasid,@acgrpid,@actype,@acname,@remark,@accode,@ac_tr_type,@actypegrpid); commit;"
                ' The id is taken before the INSERT and is written both as trnasid and as acgrpid.
                trans_Id = _commonfnc.GetMaxNo("accountmaster", "trnasid", mysqlconn, "")
                Using cmd As New MySqlCommand(query, mysqlconn)
                    cmd.Parameters.AddWithValue("@trnasid", trans_Id)
                    cmd.Parameters.AddWithValue("@acgrpid", trans_Id)
                    cmd.Parameters.AddWithValue("@actype", 2)
                    cmd.Parameters.AddWithValue("@acname", "ROUND OFF VALUE")
                    cmd.Parameters.AddWithValue("@remark", "System generated account for auto round off")
                    cmd.Parameters.AddWithValue("@accode", acgrpcode)
                    cmd.Parameters.AddWithValue("@ac_tr_type", "OTHR")
                    cmd.Parameters.AddWithValue("@actypegrpid", actypegrpid)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : AddRoundOffAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return trans_Id
    End Function
    ''' <summary>
    ''' Fills billmaster.lrupddt with today's date once, when an LR number is first entered. Later
    ''' calls find no row still holding the literal date in the query and change nothing.
    ''' </summary>
    Public Sub UpdateLRNumberEnteredDate(billid As Integer, lrno As String, mysqlconn As MySqlConnection)
        Dim query As String = ""
        Dim dt As New DataTable
        Try
            ' A blank LR number skips the update. A Nothing lrno throws on Trim, and that
            ' exception is shown in the message box.
            If lrno.Trim.Length > 0 Then
                query = "select lrupddt from billmaster where (trnasid=" & billid & ") and (lrupddt='1979/05/26');"
                dt = _commonfnc.GetData(query, mysqlconn, False)
                If dt.Rows.Count > 0 Then
                    ' The date comes from the local clock in yyyy/MM/dd form, the same format used
                    ' by the other date writes in this class.
                    query = "update billmaster set lrupddt='" & Now.ToString("yyyy/MM/dd") & "' where (trnasid=" & billid & "); commit;"
                    _commonfnc.ExecuteQry(query, mysqlconn)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : UpdateLRNumberEnteredDate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same find-or-create pattern as AddRoundOffAccount, but for acgroupmaster keyed by grpcode
    ''' SYS-ROF. It returns the existing or new group id, or 0 on an exception.
    ''' </summary>
    Private Function AddAccountGroup(mysqlconn As MySqlConnection) As Integer
        Dim trans_Id As Integer = 0
        Dim query As String = ""
        Dim acgrpcode As String = "SYS-ROF"
        Try
            trans_Id = _commonfnc.IsEntryExist("acgroupmaster", "trnasid", "grpcode='" & acgrpcode & "'", mysqlconn)
            If Val(trans_Id) = 0 Then
                query = "insert into acgroupmaster (trnasid,acgpname,acgptype,accd,grpcode) values (@trnasid,@acgpname,@acgptype,@accd,@grpcode); commit;"
                ' The new group id is taken before the INSERT so that it can be returned to
                ' AddRoundOffAccount.
                trans_Id = _commonfnc.GetMaxNo("acgroupmaster", "trnasid", mysqlconn, "")
                Using cmd As New MySqlCommand(query, mysqlconn)
                    cmd.Parameters.AddWithValue("@trnasid", trans_Id)
                    cmd.Parameters.AddWithValue("@acgpname", "ROUND OFF VALUES")
                    cmd.Parameters.AddWithValue("@acgptype", 2)
                    cmd.Parameters.AddWithValue("@accd", "RO")
                    cmd.Parameters.AddWithValue("@grpcode", acgrpcode)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : AddAccountGroup]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return trans_Id
    End Function

    ''' <summary>
    ''' Adds a row to defaultsas.contacts unless one with the same mobile number in c_mob1 already
    ''' exists. Name and addresses are trimmed and upper-cased before saving.
    ''' </summary>
    Public Sub SaveContacts(customer As String, mobile As String, mysqlconn As MySqlConnection, Optional c_add1 As String = "", Optional c_add2 As String = "")
        Dim query As String = ""
        Dim trnsid As Integer = 0
        Try
            customer = customer.Trim.ToUpper
            mobile = mobile.Trim
            ' Nothing is saved when the name or the mobile number is blank after trimming.
            If customer.Length > 0 Then
                If mobile.Length > 0 Then
                    ' The insert happens only when IsEntryExist returns Nothing for this mobile
                    ' number. A second customer with the same number is never added.
                    If IsNothing(_commonfnc.IsEntryExist("defaultsas.contacts", "id", "c_mob1", mobile, mysqlconn, "")) Then
                        query = "insert into defaultsas.contacts (id,c_name,c_mob1,c_add1,c_add2) values (@id,@c_name,@c_mob1,@c_add1,@c_add2); commit;"
                        trnsid = _commonfnc.GetMaxNo("defaultsas.contacts", "id", mysqlconn, "")
                        Using cmd As New MySqlCommand(query, mysqlconn)
                            cmd.Parameters.AddWithValue("@id", trnsid)
                            cmd.Parameters.AddWithValue("@c_name", customer)
                            cmd.Parameters.AddWithValue("@c_mob1", mobile)
                            cmd.Parameters.AddWithValue("@c_add1", c_add1.Trim.ToUpper)
                            cmd.Parameters.AddWithValue("@c_add2", c_add2.Trim.ToUpper)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SaveContacts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one gstr2b_xl row exists for the tax period and company. It
    ''' returns False when no row exists or when the query throws.
    ''' </summary>
    Public Function IsXL2BDataExisted(taxperiod As String, companyid As Integer, mysqlconn As MySqlConnection) As Boolean
        Dim flg As Boolean = False
        Dim query As String = ""
        Dim dt As New DataTable
        Try
            ' A Nothing taxperiod is treated as an empty string and escaped before it is placed in
            ' the SQL text. The numeric company id is inserted directly.
            query = "select trnasid from gstr2b_xl where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (coid=" & companyid & ");"
            dt = _commonfnc.GetData(query, mysqlconn, False)
            flg = (dt.Rows.Count > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : IsXL2BDataExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return flg
    End Function
    ''' <summary>
    ''' Inserts one gstr2b_xl row for each call, using parameters named after the columns. cogstin
    ''' is stored in co_gstin. The result is True only when ExecuteNonQuery finishes without
    ''' throwing.
    ''' </summary>
    Public Function SaveGstr2BXLFileData(cogstin As String, gstin As String, lname As String, doc_no As String, b2doc_no As String, doc_type As String, doc_dt As String, b2doc_dt As String, b2_dt As Date, taxbleval As Double, b2taxbleval As Double, igst As Double, cgst As Double, sgst As Double, cess As Double, taxval As Double, b2taxval As Double, flg As Integer, mnth As String, mnthno As Integer, menutype As Integer, fdate As Date, db As String, taxperiod As String, coid As Integer, sheet As String, mysqlconn As MySqlConnection) As Boolean
        Dim flgsts As Boolean = False
        Dim query As String = ""
        Dim nid As Integer = 0
        Try
            query = "insert into gstr2b_xl (trnasid,co_gstin,gstin,lname,doc_no,b2doc_no,doc_type,doc_dt,b2doc_dt,b2_dt,taxbleval,b2taxbleval,igst,cgst,sgst,cess,taxval,b2taxval,flg,mnth,mnthno,menutype,fdate,db,taxperiod,coid,sheet) values (@trnasid,@co_gstin,@gstin,@lname,@doc_no,@b2doc_no,@doc_type,@doc_dt,@b2doc_dt,@b2_dt,@taxbleval,@b2taxbleval,@igst,@cgst,@sgst,@cess,@taxval,@b2taxval,@flg,@mnth,@mnthno,@menutype,@fdate,@db,@taxperiod,@coid,@sheet); commit;"
            ' The row id comes from GetMaxNo right before the insert. Each call does its own
            ' lookup and its own insert.
            nid = _commonfnc.GetMaxNo("gstr2b_xl", "trnasid", mysqlconn, "")
            Using cmd As New MySqlCommand(query, mysqlconn)
                ' The command timeout is set to the connection's timeout value instead of the
                ' command default.
                cmd.CommandTimeout = mysqlconn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@trnasid", nid)
                cmd.Parameters.AddWithValue("@co_gstin", cogstin)
                cmd.Parameters.AddWithValue("@gstin", gstin)
                cmd.Parameters.AddWithValue("@lname", lname)
                cmd.Parameters.AddWithValue("@doc_no", doc_no)
                cmd.Parameters.AddWithValue("@b2doc_no", b2doc_no)
                cmd.Parameters.AddWithValue("@doc_type", doc_type)
                cmd.Parameters.AddWithValue("@doc_dt", doc_dt)
                cmd.Parameters.AddWithValue("@b2doc_dt", b2doc_dt)
                cmd.Parameters.AddWithValue("@b2_dt", b2_dt)
                cmd.Parameters.AddWithValue("@taxbleval", taxbleval)
                cmd.Parameters.AddWithValue("@b2taxbleval", b2taxbleval)
                cmd.Parameters.AddWithValue("@igst", igst)
                cmd.Parameters.AddWithValue("@cgst", cgst)
                cmd.Parameters.AddWithValue("@sgst", sgst)
                cmd.Parameters.AddWithValue("@cess", cess)
                cmd.Parameters.AddWithValue("@taxval", taxval)
                cmd.Parameters.AddWithValue("@b2taxval", b2taxval)
                cmd.Parameters.AddWithValue("@flg", flg)
                cmd.Parameters.AddWithValue("@mnth", mnth)
                cmd.Parameters.AddWithValue("@mnthno", mnthno)
                cmd.Parameters.AddWithValue("@menutype", menutype)
                cmd.Parameters.AddWithValue("@fdate", fdate)
                cmd.Parameters.AddWithValue("@db", db)
                cmd.Parameters.AddWithValue("@taxperiod", taxperiod)
                cmd.Parameters.AddWithValue("@coid", coid)
                cmd.Parameters.AddWithValue("@sheet", sheet)
                cmd.ExecuteNonQuery()
            End Using
            flgsts = True

        Catch ex As Exception
            flgsts = False
            XtraMessageBox.Show("[DataSaver : SaveGstr2BXLFileData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return flgsts
    End Function
    ''' <summary>
    ''' Returns the earliest and latest b2_dt, and their month numbers, for one tax period and
    ''' company. If an exception occurs, an empty DataTable is returned instead.
    ''' </summary>
    Public Function GetGstr2BXLDataInfo(taxperiod As String, coid As String, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim query As String = ""
        Try
            query = ""
            ' coid is compared as a quoted string here. Because there is no GROUP BY, a period
            ' with no rows still gives one row, with NULL dates.
            query = "select min(b2_dt) as mindt,max(b2_dt) as maxdt,month(min(b2_dt)) as minmonthval,month(max(b2_dt)) as maxmonthval,taxperiod as monthsname from gstr2b_xl where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (coid='" & MySqlHelper.EscapeString(If(coid, "")) & "');"
            dt = _commonfnc.GetData(query, mysqlconn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : GetGstr2BXLDataInfo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Counts documents and totals b2taxbleval and b2taxval for one period, company, document type
    ''' and flag.
    ''' </summary>
    Public Function Get2BXLDocumentSummary(taxperiod As String, coid As String, documenttype As String, flagtype As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim query As String = ""
        Try
            ' Because of the GROUP BY on coid, no matching rows gives an empty table instead of a
            ' row of NULLs. Callers should check Rows.Count before reading.
            query = "select count(trnasid) as doc_count, sum(b2taxbleval) as tot_taxableval,sum(b2taxval) as tot_taxval from gstr2b_xl where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (doc_type='" & MySqlHelper.EscapeString(If(documenttype, "")) & "') and (coid='" & MySqlHelper.EscapeString(If(coid, "")) & "') and (flg=" & flagtype & ") group by coid;"
            dt = _commonfnc.GetData(query, mysqlconn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : Get2BXLTotalDocumentCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Sets flg on every gstr2b_xl row that matches period, company, GSTIN, b2doc_no and document
    ''' type. Callers cannot tell whether any row changed, because the result of ExecuteQry is
    ''' discarded.
    ''' </summary>
    Public Sub Update2BXLFlag(taxperiod As String, flag As Integer, coid As Integer, gstin As String, b2doc_no As String, doc_type As String, mysqlconn As MySqlConnection)
        Dim query As String = ""
        Try
            query = "update gstr2b_xl set flg=" & flag & " where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (coid=" & coid & ") and (gstin='" & MySqlHelper.EscapeString(If(gstin, "")) & "') and (b2doc_no='" & MySqlHelper.EscapeString(If(b2doc_no, "")) & "') and (doc_type='" & MySqlHelper.EscapeString(If(doc_type, "")) & "'); commit;"
            _commonfnc.ExecuteQry(query, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : Update2bXLFlag]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Returns every column of the gstr2b_xl rows for one period, company, document type and flag.
    ''' These are the same filters as Get2BXLDocumentSummary except that coid is numeric here.
    ''' </summary>
    Public Function Get2BXLView(taxperiod As String, companyid As Integer, documenttype As String, flag As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim query As String = ""
        Try
            query = ""
            query = "select * from gstr2b_xl where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (coid=" & companyid & ") and (doc_type='" & MySqlHelper.EscapeString(If(documenttype, "")) & "') and (flg=" & flag & ");"
            dt = _commonfnc.GetData(query, mysqlconn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : Get2BXLView]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Builds a WHERE clause that requires the same GSTIN, document type, document number and date,
    ''' a b2_dt no later than maxdate, the given month number, and a tax value inside an inclusive
    ''' range. Get2BMatchFilterData runs it. For example, lesstaxamt 99.5 and addtaxamount 100.5
    ''' accept a b2taxval of 100.
    ''' </summary>
    Public Function SearchExactMatch(taxperiod As String, maxdate As String, monthnumber As Integer, companyid As Integer, gstin As String, documenttype As String, documentnumber As String, documentdate As String, lesstaxamt As Double, addtaxamount As Double, mysqlconn As MySqlConnection) As DataTable
        Dim query As String = ""
        Dim dt As New DataTable
        Try
            ' The document date is parsed with the current culture and rewritten as yyyy/MM/dd so
            ' that it compares equal to b2_dt. A date that cannot be parsed is reported in the
            ' message box and gives an empty table.
            documentdate = Date.Parse(documentdate).ToString("yyyy/MM/dd")
            query = "where (taxperiod='" & MySqlHelper.EscapeString(If(taxperiod, "")) & "') and (b2_dt<='" & MySqlHelper.EscapeString(If(maxdate, "")) & "') and (mnthno=" & monthnumber & ") and (coid=" & companyid & ") and (gstin='" & MySqlHelper.EscapeString(If(gstin, "")) & "') and (doc_type='" & MySqlHelper.EscapeString(If(documenttype, "")) & "') and (b2doc_no='" & MySqlHelper.EscapeString(If(documentnumber, "")) & "') and (b2_dt='" & documentdate & "') and (b2taxval between " & lesstaxamt & " and " & addtaxamount & ") "
            dt = Get2BMatchFilterData(query, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SearchExactMatch]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
End Class
