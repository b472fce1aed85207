Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class comfunc

    ''' <summary>
    ''' The company's mail account: its row of MESSAGING (outgoing server outmailserver and port
    ''' outmsport, SSL elssl, default credentials defcredntial, username/passw, sender email and
    ''' yrname, coname and cophone). An empty table when the company has none.
    ''' </summary>
    Public Function GetEmailCredentials(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter("select * from messaging where coid=@coid limit 1;", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@coid", pCompanyID)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ShowError("GetEmailCredentials", ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Mails pFile (when given) to pTo, with pCc as copy when given, through the account of
    ''' pCredentials (GetEmailCredentials). Returns True when the mail went; False when there is no
    ''' account, no recipient, or the server refused it.
    ''' </summary>
    Public Function SendEmail(ByVal pCredentials As DataTable, ByVal pFile As String, ByVal pTo As String, ByVal pSubject As String,
                              ByVal pBody As String, ByVal pCc As String) As Boolean
        Try
            If pCredentials Is Nothing OrElse pCredentials.Rows.Count = 0 Then Return False
            If pTo Is Nothing OrElse pTo.Trim.Length = 0 Then Return False
            Dim r As DataRow = pCredentials.Rows(0)
            Using msg As New MailMessage()
                msg.From = New MailAddress(r("email").ToString.Trim, r("yrname").ToString)
                For Each a As String In pTo.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    msg.To.Add(a.Trim)
                Next
                If pCc IsNot Nothing Then
                    For Each a As String In pCc.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                        msg.CC.Add(a.Trim)
                    Next
                End If
                msg.Subject = pSubject
                msg.Body = pBody
                If pFile IsNot Nothing AndAlso pFile.Trim.Length > 0 Then msg.Attachments.Add(New Attachment(pFile))
                Using smtp As New SmtpClient(r("outmailserver").ToString.Trim, CInt(Val(r("outmsport").ToString)))
                    smtp.EnableSsl = (r("elssl").ToString.Trim = "1")
                    If r("defcredntial").ToString.Trim = "1" Then
                        smtp.UseDefaultCredentials = True
                    Else
                        smtp.Credentials = New NetworkCredential(r("username").ToString, r("passw").ToString)
                    End If
                    smtp.Send(msg)
                End Using
            End Using
            Return True
        Catch ex As Exception
            ShowError("SendEmail", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The menu type of a menu named pMenu under the branch (parent menu) pBranch, as the menu list
    ''' shows them ("DESCRIPTION [PARENT]", upper case); 0 when there is no such menu.
    ''' </summary>
    Public Function GetMenuType(ByVal pMenu As String, ByVal mySqlConn As MySqlConnection, ByVal pBranch As String) As Integer
        Try
            Using cmd As New MySqlCommand("select menutype from menumaster where upper(trim(menudesc))=@menu and upper(trim(parantmenu))=@branch limit 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@menu", pMenu.Trim.ToUpper)
                cmd.Parameters.AddWithValue("@branch", pBranch.Trim.ToUpper)
                Dim r As Object = cmd.ExecuteScalar()
                If r Is Nothing OrElse IsDBNull(r) Then Return 0
                Return CInt(r)
            End Using
        Catch ex As Exception
            ShowError("GetMenuType", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Joins the PDF files queued in PDF_MERGE (DataSaver.SavePDFFilesToMerge), in their order, into
    ''' one PDF "Merged_&lt;time&gt;.pdf" in the folder of the first file, and returns its path ("" when
    ''' nothing was queued or joining failed). The files' objects are renumbered into one body and
    ''' their pages hung under one page tree; files kept in object streams cannot be joined.
    ''' </summary>
    Public Function MergePDFFiles(ByVal mySqlConn As MySqlConnection) As String
        Try
            Dim files As New List(Of String)
            Using cmd As New MySqlCommand("select fname from pdf_merge;", mySqlConn)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        If File.Exists(rd(0).ToString) Then files.Add(rd(0).ToString)
                    End While
                End Using
            End Using
            If files.Count = 0 Then Return ""
            Dim target As String = Path.Combine(Path.GetDirectoryName(files(0)), "Merged_" & Now.ToString("yyyyMMddHHmmss") & ".pdf")
            File.WriteAllBytes(target, MergePdfDocuments(files))
            Return target
        Catch ex As Exception
            ShowError("MergePDFFiles", ex)
        End Try
        Return ""
    End Function

    Private Shared Function MergePdfDocuments(ByVal pFiles As List(Of String)) As Byte()
        Dim enc As Encoding = Encoding.GetEncoding(28591)
        Dim objRx As New Regex("(\d+)\s+(\d+)\s+obj\b(.*?)\bendobj", RegexOptions.Singleline)
        Dim refRx As New Regex("(\d+)\s+(\d+)\s+R\b")
        Dim bodies As New List(Of String)
        Dim pages As New List(Of Integer)
        ' Object 1 is the new catalog and 2 the new page tree; the files' objects follow.
        Dim nextNo As Integer = 3
        For Each f As String In pFiles
            Dim text As String = enc.GetString(File.ReadAllBytes(f))
            Dim map As New Dictionary(Of Integer, Integer)
            Dim found As New List(Of Match)
            For Each m As Match In objRx.Matches(text)
                If Not map.ContainsKey(CInt(m.Groups(1).Value)) Then map(CInt(m.Groups(1).Value)) = nextNo : nextNo += 1
                found.Add(m)
            Next
            For Each m As Match In found
                Dim content As String = m.Groups(3).Value
                ' References are renumbered in the dictionary part only; stream data stays as it is.
                Dim si As Integer = content.IndexOf("stream", StringComparison.Ordinal)
                Dim dict As String = If(si >= 0, content.Substring(0, si), content)
                Dim rest As String = If(si >= 0, content.Substring(si), "")
                dict = refRx.Replace(dict, Function(r) If(map.ContainsKey(CInt(r.Groups(1).Value)), map(CInt(r.Groups(1).Value)) & " 0 R", "null"))
                Dim no As Integer = map(CInt(m.Groups(1).Value))
                ' The files' own catalogs and page trees give way to the new ones.
                If Regex.IsMatch(dict, "/Type\s*/(Catalog|Pages)\b") Then
                    dict = "null"
                    rest = ""
                End If
                If Regex.IsMatch(dict, "/Type\s*/Page\b") Then
                    dict = Regex.Replace(dict, "/Parent\s+\d+\s+0\s+R", "/Parent 2 0 R")
                    pages.Add(no)
                End If
                While bodies.Count < no - 2
                    bodies.Add(Nothing)
                End While
                bodies(no - 3) = dict & rest
            Next
        Next
        Dim all As New List(Of String)
        all.Add("<< /Type /Catalog /Pages 2 0 R >>")
        all.Add("<< /Type /Pages /Kids [" & String.Join(" ", pages.Select(Function(p) p & " 0 R")) & "] /Count " & pages.Count & " >>")
        all.AddRange(bodies.Select(Function(b) If(b, " null ")))
        Using ms As New MemoryStream()
            Dim offsets As New List(Of Long)
            Dim emit = Sub(s As String)
                           Dim bytes As Byte() = enc.GetBytes(s)
                           ms.Write(bytes, 0, bytes.Length)
                       End Sub
            emit("%PDF-1.4" & vbLf)
            For i As Integer = 0 To all.Count - 1
                offsets.Add(ms.Position)
                emit((i + 1) & " 0 obj" & vbLf & all(i).Trim(ChrW(10), ChrW(13), " "c) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Long = ms.Position
            Dim sb As New StringBuilder()
            sb.Append("xref" & vbLf & "0 " & (all.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Long In offsets
                sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            sb.Append("trailer" & vbLf & "<< /Size " & (all.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            emit(sb.ToString())
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The menu's settings for an entry screen, one row: menu_name (menudesc), book_id (the menu's
    ''' account actrnasid), ept_id (templateid), taka_wise and gen_eway (ewaygen) as 0/1.
    ''' </summary>
    Public Function GetMenuTypeData(ByVal pMenuType As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Try
            Return GetParamTable("select menudesc as menu_name, actrnasid as book_id, templateid as ept_id, " &
                                 "if(ifnull(taka_wise,'')='1',1,0) as taka_wise, if(ifnull(ewaygen,'')='1',1,0) as gen_eway " &
                                 "from menumaster where menutype=@p0 limit 1;", mySqlConn, pMenuType)
        Catch ex As Exception
            ShowError("GetMenuTypeData", ex)
        End Try
        Return New DataTable
    End Function

    ''' <summary>Shows on pLink how many invoices the company has under the menu: "Invoices: n".</summary>
    Public Sub GetTotalInvoiceOfMenu(ByVal pLink As Control, ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection)
        Try
            Dim n As Integer = CInt(Val(GetScalar("select count(*) from billmaster where menutype=@p0 and coid=@p1;", mySqlConn, pMenuType, pCompanyID)))
            pLink.Text = "Invoices: " & n.ToString
            pLink.Tag = n
        Catch ex As Exception
            ShowError("GetTotalInvoiceOfMenu", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows on pLink how many bills of the party (under the book account, the menu account, when
    ''' one is given) are still unpaid, net amount above what was received: "Pending: n". No party
    ''' gives 0.
    ''' </summary>
    Public Sub GetTotalPendingInvoicesOfParty(ByVal pLink As Control, ByVal pBookID As Object, ByVal pPartyID As Object, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection)
        Try
            Dim n As Integer = 0
            If Val(pPartyID) > 0 Then
                n = CInt(Val(GetScalar("select count(*) from billmaster where coid=@p0 and actrnasid=@p1 and (@p2=0 or mnuactransid=@p2) " &
                                       "and (netamount-recpayamount)>0;", mySqlConn, pCompanyID, Val(pPartyID), Val(pBookID))))
            End If
            pLink.Text = "Pending: " & n.ToString
            pLink.Tag = n
        Catch ex As Exception
            ShowError("GetTotalPendingInvoicesOfParty", ex)
        End Try
    End Sub

    ''' <summary>The credit days allowed to the account (accountmaster.acdays); 0 when none.</summary>
    Public Function GetAccountLimitDays(ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val(GetScalar("select acdays from accountmaster where trnasid=@p0;", mySqlConn, pAccountID)))
        Catch ex As Exception
            ShowError("GetAccountLimitDays", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' True when the account has a bill still unpaid (net amount above what was received) that is
    ''' more than pDays days old today. pAllCompanies is not needed: the party's bills count in
    ''' every company.
    ''' </summary>
    Public Function IsBillPendingDaysOverDays(ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pDays As Integer, ByVal pAllCompanies As Boolean) As Boolean
        Try
            Return Val(GetScalar("select count(*) from billmaster where actrnasid=@p0 and (netamount-recpayamount)>0 and datediff(curdate(),billdate)>@p1;",
                                 mySqlConn, pAccountID, pDays)) > 0
        Catch ex As Exception
            ShowError("IsBillPendingDaysOverDays", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks a sales bill number: the id of another bill of the company and menu that carries the
    ''' same number (so that it can be opened), -1 when the number is not valid (empty), 0 when it
    ''' is free. The bill being edited (pCurrentID) is left out.
    ''' </summary>
    Public Function CheckDuplicateBillNumber(ByVal pBill As String, ByVal pCompanyID As Integer, ByVal pMenuType As Integer, ByVal pParentMenu As Object,
                                             ByVal pCurrentID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            If pBill Is Nothing OrElse pBill.Trim.Length = 0 Then Return -1
            Return CInt(Val(GetScalar("select trnasid from billmaster where coid=@p0 and menutype=@p1 and upper(trim(bill))=@p2 and trnasid<>@p3 limit 1;",
                                      mySqlConn, pCompanyID, pMenuType, pBill.Trim.ToUpper, pCurrentID)))
        Catch ex As Exception
            ShowError("CheckDuplicateBillNumber", ex)
        End Try
        Return 0
    End Function

    ''' <summary>True when the company works out aadat on sales (companymaster.caladat = 1).</summary>
    Public Function IsCalculateAadatInCompanyOnSale(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Val(GetScalar("select caladat from companymaster where trnasid=@p0;", mySqlConn, pCompanyID)) = 1
        Catch ex As Exception
            ShowError("IsCalculateAadatInCompanyOnSale", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Notes which menu and party this machine (drive serial) is working on, for the explorer that
    ''' follows the entry screens: one line "menu|party" in Explorer\&lt;serial&gt;.txt beside the
    ''' program. Party 0 stands for a new entry with no party yet.
    ''' </summary>
    Public Sub SaveExplorerHandler(ByVal pDriveSerial As String, ByVal pMenuType As Integer, ByVal pPartyID As Object, ByVal mySqlConn As MySqlConnection)
        Try
            Dim dir As String = Path.Combine(My.Application.Info.DirectoryPath, "Explorer")
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            File.WriteAllText(Path.Combine(dir, If(pDriveSerial, "").Trim & ".txt"), pMenuType.ToString & "|" & CInt(Val(pPartyID)).ToString)
        Catch ex As Exception
            ShowError("SaveExplorerHandler", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks an invoice before saving and tells the user the first fault: the menu account and the
    ''' party must be given (a cancelled bill needs no party), the voucher and bill numbers set, the
    ''' date a date, the net amount above zero unless cancelled, and the bill number not on another
    ''' bill: of the same party when pPartyBillNo (a purchase: the supplier's number), else of the
    ''' same company and menu. pBillID is the bill being edited (0 for a new one).
    ''' </summary>
    Public Function ValidateInvoice(ByVal pCompanyID As Integer, ByVal pMenuAccountID As Integer, ByVal pPartyID As Integer, ByVal pNetAmount As Double,
                                    ByVal pVoucherNo As Integer, ByVal pBill As String, ByVal pBillDate As String, ByVal pMenuType As Integer,
                                    ByVal pPartyBillNo As Boolean, ByVal pCancelled As Boolean, ByVal pBillID As Object, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim fault As String = ""
        Try
            If pMenuAccountID <= 0 Then
                fault = "Menu account is not set."
            ElseIf pPartyID <= 0 AndAlso Not pCancelled Then
                fault = "Party account is not selected."
            ElseIf pVoucherNo <= 0 Then
                fault = "Voucher number is not valid."
            ElseIf pBill Is Nothing OrElse pBill.Trim.Length = 0 Then
                fault = "Bill number is not given."
            ElseIf Not IsDate(pBillDate) Then
                fault = "Bill date is not valid."
            ElseIf pNetAmount <= 0 AndAlso Not pCancelled Then
                fault = "Net amount should be above zero."
            Else
                Dim other As Object
                If pPartyBillNo Then
                    other = GetScalar("select trnasid from billmaster where coid=@p0 and actrnasid=@p1 and upper(trim(bill))=@p2 and trnasid<>@p3 limit 1;",
                                      mySqlConn, pCompanyID, pPartyID, pBill.Trim.ToUpper, Val(pBillID))
                Else
                    other = GetScalar("select trnasid from billmaster where coid=@p0 and menutype=@p1 and upper(trim(bill))=@p2 and trnasid<>@p3 limit 1;",
                                      mySqlConn, pCompanyID, pMenuType, pBill.Trim.ToUpper, Val(pBillID))
                End If
                If Val(other) > 0 Then fault = "Bill number " & pBill.Trim & " already exists."
            End If
        Catch ex As Exception
            ShowError("ValidateInvoice", ex)
            Return False
        End Try
        If fault.Length > 0 Then
            XtraMessageBox.Show(fault, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>The party's own invoice layout (accountmaster.inv_layout); "" when it has none.</summary>
    Public Function GetPartyInvoiceLayout(ByVal pPartyID As Object, ByVal mySqlConn As MySqlConnection) As String
        Try
            Return ("" & GetScalar("select inv_layout from accountmaster where trnasid=@p0;", mySqlConn, Val(pPartyID))).Trim
        Catch ex As Exception
            ShowError("GetPartyInvoiceLayout", ex)
        End Try
        Return ""
    End Function

    ''' <summary>True when WhatsApp sending is switched on in the settings (webservices.wapp above 0).</summary>
    Public Function WhatsAppEnabled(ByVal mySqlConn As MySqlConnection) As Boolean
        Dim st As DataTable = GetWhatAppSettings(mySqlConn)
        Return st IsNot Nothing AndAlso st.Rows.Count > 0 AndAlso Val(st.Rows(0)("wapp").ToString) > 0
    End Function

    ''' <summary>True when the bill was itself generated from another bill (billmaster.slipvoucher holds the source bill).</summary>
    Public Function CheckAutoGeneratedInvoice(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Val(GetScalar("select ifnull(slipvoucher,0) from billmaster where trnasid=@p0;", mySqlConn, pBillID)) > 0
        Catch ex As Exception
            ShowError("CheckAutoGeneratedInvoice", ex)
        End Try
        Return False
    End Function

    ''' <summary>True when invoices were already generated from the bill (bills whose slipvoucher is this bill).</summary>
    Public Function IsBillAutoGenerated(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return pBillID > 0 AndAlso Val(GetScalar("select count(*) from billmaster where slipvoucher=@p0;", mySqlConn, pBillID)) > 0
        Catch ex As Exception
            ShowError("IsBillAutoGenerated", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Splits a bill among companies by its items' company code (btrans.ccd): for each code other
    ''' than 0 and the bill's own company, a copy of the bill (billmaster) is made in that company,
    ''' under the same menu with that company's next voucher number, holding only those items
    ''' (btrans) with their amount as gross and net amount, and marked with the source bill in
    ''' slipvoucher. All or nothing; True when at least one invoice was made.
    ''' </summary>
    Public Function SlipBillDataToCompanies(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim made As Boolean = False
        Dim trans As MySqlTransaction = Nothing
        Try
            Dim master As DataTable = GetParamTable("select * from billmaster where trnasid=@p0;", mySqlConn, pBillID)
            If master.Rows.Count = 0 Then Return False
            Dim src As DataRow = master.Rows(0)
            Dim codes As DataTable = GetParamTable("select distinct ccd from btrans where billid=@p0 and ccd<>'0' and ccd<>'' and ccd<>@p1;", mySqlConn, pBillID, src("coid").ToString)
            If codes.Rows.Count = 0 Then Return False
            trans = mySqlConn.BeginTransaction()
            For Each c As DataRow In codes.Rows
                Dim coid As Integer = CInt(Val(c("ccd").ToString))
                If coid <= 0 Then Continue For
                Dim newID As Integer = CInt(Val(GetScalar("select ifnull(max(trnasid),0)+1 from billmaster;", mySqlConn)))
                Dim vno As Integer = CInt(Val(GetScalar("select ifnull(max(voucherno),0)+1 from billmaster where coid=@p0 and menutype=@p1;", mySqlConn, coid, src("menutype"))))
                Dim amt As Double = Val(GetScalar("select ifnull(sum(amount),0) from btrans where billid=@p0 and ccd=@p1;", mySqlConn, pBillID, c("ccd")))
                CopyRows("billmaster", master.Select(), New Dictionary(Of String, Object) From {
                         {"trnasid", newID}, {"coid", coid}, {"companyid", coid}, {"voucherno", vno}, {"slipvoucher", pBillID},
                         {"gamt", amt}, {"netamount", amt}, {"actualnetamount", amt}, {"recpayamount", 0}}, mySqlConn, trans)
                Dim items As DataTable = GetParamTable("select * from btrans where billid=@p0 and ccd=@p1 order by trnasid;", mySqlConn, pBillID, c("ccd"))
                Dim nextItem As Integer = CInt(Val(GetScalar("select ifnull(max(trnasid),0) from btrans;", mySqlConn)))
                For Each it As DataRow In items.Rows
                    nextItem += 1
                    CopyRows("btrans", {it}, New Dictionary(Of String, Object) From {{"trnasid", nextItem}, {"billid", newID}, {"companyid", coid}}, mySqlConn, trans)
                Next
                made = True
            Next
            trans.Commit()
        Catch ex As Exception
            If trans IsNot Nothing Then
                Try
                    trans.Rollback()
                Catch
                End Try
            End If
            made = False
            ShowError("SlipBillDataToCompanies", ex)
        End Try
        Return made
    End Function

    Private Function GetParamTable(ByVal pQuery As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray pValues() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As New MySqlCommand(pQuery, mySqlConn)
            For i As Integer = 0 To pValues.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, pValues(i))
            Next
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>Inserts each row into pTable as it is, the columns named in pSet taking the values given.</summary>
    Private Sub CopyRows(ByVal pTable As String, ByVal pRows As IEnumerable(Of DataRow), ByVal pSet As Dictionary(Of String, Object),
                         ByVal mySqlConn As MySqlConnection, ByVal pTrans As MySqlTransaction)
        For Each r As DataRow In pRows
            Dim cols As New List(Of String)
            Using cmd As New MySqlCommand()
                cmd.Connection = mySqlConn
                cmd.Transaction = pTrans
                For Each col As DataColumn In r.Table.Columns
                    cols.Add(col.ColumnName)
                    Dim v As Object = r(col)
                    For Each k As String In pSet.Keys
                        If String.Equals(k, col.ColumnName, StringComparison.OrdinalIgnoreCase) Then v = pSet(k)
                    Next
                    cmd.Parameters.AddWithValue("@c" & (cols.Count - 1), v)
                Next
                cmd.CommandText = "insert into `" & pTable & "` (" & String.Join(",", cols.Select(Function(x) "`" & x & "`")) & ") values (" &
                                  String.Join(",", Enumerable.Range(0, cols.Count).Select(Function(i) "@c" & i)) & ");"
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The item's stock in the company as Reports > Product Stock reads it from the bill rows
    ''' (btrans): what every entry brought in (ppcs, pqty) less what it took out (spcs, sqty), rows
    ''' dated 1979 (no date) left out, for an item kept in stock (itemmaster.stock), into pPieces
    ''' and pQuantity. True when it was read; False for an item not kept in stock.
    ''' </summary>
    Public Function GetProductStockForSaleBill(ByRef pPieces As Integer, ByRef pQuantity As Double, ByVal pItemID As Integer, ByVal pCompanyID As Integer,
                                               ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Dim dt As DataTable = GetParamTable("select ifnull(sum(btrans.ppcs),0)-ifnull(sum(btrans.spcs),0) as pcs, ifnull(sum(btrans.pqty),0)-ifnull(sum(btrans.sqty),0) as qty " &
                                                "from itemmaster left join btrans on (btrans.itemcode=itemmaster.trnasid and btrans.companyid=@p1 and year(btrans.billdt)<>1979) " &
                                                "where (itemmaster.trnasid=@p0) and (itemmaster.stock='1') group by itemmaster.trnasid;", mySqlConn, pItemID, pCompanyID)
            If dt.Rows.Count > 0 Then
                pPieces = CInt(Val(dt.Rows(0)("pcs").ToString))
                pQuantity = Val(dt.Rows(0)("qty").ToString)
                Return True
            End If
        Catch ex As Exception
            ShowError("GetProductStockForSaleBill", ex)
        End Try
        Return False
    End Function

    ''' <summary>Where MoveBetweenVouchers goes from the voucher on screen.</summary>
    Public Enum MoveTo
        ''' <summary>Stays on the voucher number given, only setting the buttons.</summary>
        VouchNo
        Previous
        Nextious
        ''' <summary>As VouchNo: the buttons for the voucher being entered.</summary>
        NavigateVoucher
    End Enum

    ''' <summary>
    ''' Moves among the bills (billmaster) of a company and menu by voucher number: Previous gives
    ''' the nearest lower voucher number, Nextious the nearest higher one; VouchNo and
    ''' NavigateVoucher stay on pVoucherNo. The voucher number reached is returned (0 when there is
    ''' none) and its bill id set in pBillID. pPrevious/pNext are enabled when a lower/higher
    ''' voucher exists from where the user then stands, pFirst/pLast (when given) likewise.
    ''' pReserveID and pDriveSerial are the caller's reservation, not needed to move.
    ''' </summary>
    Public Function MoveBetweenVouchers(ByRef pBillID As Integer, ByVal pMove As MoveTo, ByVal pVoucherNo As Object, ByVal pMenuType As Integer,
                                        ByVal pCompanyID As Integer, ByVal pReserveID As Object, ByVal pDriveSerial As String, ByVal mySqlConn As MySqlConnection,
                                        ByVal pPrevious As Control, ByVal pNext As Control, ByVal pFirst As Control, ByVal pLast As Control) As Integer
        Dim reached As Integer = 0
        Try
            Dim current As Integer = CInt(Val(pVoucherNo))
            Dim sql As String
            Select Case pMove
                Case MoveTo.Previous
                    sql = "select voucherno, trnasid from billmaster where coid=@p0 and menutype=@p1 and voucherno<@p2 order by voucherno desc limit 1;"
                Case MoveTo.Nextious
                    sql = "select voucherno, trnasid from billmaster where coid=@p0 and menutype=@p1 and voucherno>@p2 order by voucherno limit 1;"
                Case Else
                    sql = "select voucherno, trnasid from billmaster where coid=@p0 and menutype=@p1 and voucherno=@p2 limit 1;"
            End Select
            Dim found As DataTable = GetParamTable(sql, mySqlConn, pCompanyID, pMenuType, current)
            If found.Rows.Count > 0 Then
                reached = CInt(found.Rows(0)("voucherno"))
                pBillID = CInt(found.Rows(0)("trnasid"))
            End If
            Dim at As Integer = If(reached > 0, reached, current)
            Dim lower As Boolean = Val(GetScalar("select count(*) from billmaster where coid=@p0 and menutype=@p1 and voucherno<@p2;", mySqlConn, pCompanyID, pMenuType, at)) > 0
            Dim higher As Boolean = Val(GetScalar("select count(*) from billmaster where coid=@p0 and menutype=@p1 and voucherno>@p2;", mySqlConn, pCompanyID, pMenuType, at)) > 0
            If pPrevious IsNot Nothing Then pPrevious.Enabled = lower
            If pFirst IsNot Nothing Then pFirst.Enabled = lower
            If pNext IsNot Nothing Then pNext.Enabled = higher
            If pLast IsNot Nothing Then pLast.Enabled = higher
        Catch ex As Exception
            ShowError("MoveBetweenVouchers", ex)
        End Try
        Return reached
    End Function

    ''' <summary>
    ''' The item's rate at a rate level: itemmaster.rl_01 to rl_05 for levels 1 to 5, with the
    ''' level's screen name (rl_scrn1..5) in pScreenName; level 0 or a level without a rate gives
    ''' the item's sale rate. Unless pFromMaster, the rate last billed to pPartyID (btrans) comes
    ''' first. When nothing is found pLastRate is returned.
    ''' </summary>
    Public Function GetRateLevelRate(ByVal pItemID As Object, ByVal pLevel As Integer, ByVal pLastRate As Double, ByRef pScreenName As String,
                                     ByVal mySqlConn As MySqlConnection, ByVal pFromMaster As Boolean, ByVal pPartyID As Integer) As Double
        Try
            If Not pFromMaster AndAlso pPartyID > 0 Then
                Dim last As Double = Val(GetScalar("select rate from btrans where itemcode=@p0 and party_id=@p1 and rate>0 order by billdt desc, trnasid desc limit 1;",
                                                   mySqlConn, Val(pItemID), pPartyID))
                If last > 0 Then Return last
            End If
            Dim item As DataTable = GetParamTable("select * from itemmaster where trnasid=@p0 limit 1;", mySqlConn, Val(pItemID))
            If item.Rows.Count > 0 Then
                Dim r As DataRow = item.Rows(0)
                Dim rate As Double = 0
                If pLevel >= 1 AndAlso pLevel <= 5 Then
                    rate = Val(r("rl_0" & pLevel).ToString)
                    pScreenName = r("rl_scrn" & pLevel).ToString
                End If
                If rate = 0 Then rate = Val(r("itemsalerate").ToString)
                If rate > 0 Then Return rate
            End If
        Catch ex As Exception
            ShowError("GetRateLevelRate", ex)
        End Try
        Return pLastRate
    End Function

    ''' <summary>The purchase forms' call without an HSN code: every HSN of the bill is split.</summary>
    Public Sub SplitGSTAmountForHSN(ByVal pBillID As Object, ByVal pEntryGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mySqlConn As MySqlConnection)
        SplitGSTAmountForHSN(pBillID, pEntryGrid, mySqlConn, "")
    End Sub

    ''' <summary>The purchase forms' call: rates already in the product master are kept.</summary>
    Public Sub UpdateGSTRateInProductMaster(ByVal pEntryGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mySqlConn As MySqlConnection)
        UpdateGSTRateInProductMaster(pEntryGrid, mySqlConn, False)
    End Sub

    ''' <summary>
    ''' Section 194Q: TDS applies to purchases from a party once this year's bills of the menu from
    ''' that party in the company pass 50,00,000; then pTDSPercentage is set to 0.1 and True is
    ''' returned.
    ''' </summary>
    Public Function Is194QApplicable(ByVal pCompanyID As Integer, ByVal pPartyID As Integer, ByVal pMenuType As Integer, ByVal mySqlConn As MySqlConnection,
                                     ByRef pTDSPercentage As Double) As Boolean
        Try
            Dim total As Double = Val("" & GetScalar("select ifnull(sum(netamount),0) from billmaster where coid=@p0 and actrnasid=@p1 and menutype=@p2;",
                                                     mySqlConn, pCompanyID, pPartyID, pMenuType))
            If total > 5000000 Then
                pTDSPercentage = 0.1
                Return True
            End If
        Catch ex As Exception
            ShowError("Is194QApplicable", ex)
        End Try
        Return False
    End Function

    ''' <summary>A voucher can be changed unless it is locked (IsVoucherLocked, which tells the user why).</summary>
    Public Function IsThisVoucherCanChange(ByVal pBillID As Integer, ByVal pCompanyID As Integer, ByVal pAcYear As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Return Not IsVoucherLocked(pBillID, mySqlConn, pCompanyID, pAcYear, True)
    End Function

End Class
