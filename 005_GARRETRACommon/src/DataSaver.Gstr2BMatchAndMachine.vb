' Looks up rows through the gstr2B_match stored procedure, records PDF file paths in pdf_merge,
' and writes machine_master records. Both match searches build a complete SQL WHERE clause as text
' and pass it to Get2BMatchFilterData, which sends it as the single pwhere argument of the
' procedure and returns the rows it yields. The two searches differ only in how the document
' number, date and taxable value are compared, and together they split candidates into
' non-overlapping sets. SaveMachineMasterData replaces an existing record by deleting and
' reinserting it under the same id inside one transaction. Each method catches its own exceptions,
' shows them in a warning box and returns normally, so callers never see an exception.
Imports DevExpress.XtraEditors

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Selects rows with the same tax period, month, company, GSTIN, document type and document
    ''' number, dated no later than maxdate, that still disagree on date or taxable value. A row
    ''' qualifies when its b2_dt differs from documentdate, or when b2taxval falls outside the
    ''' inclusive range lesstaxamt to addtaxamount. For example, with 995 and 1005, a same-date row
    ''' with 1010 is returned and one with 1000 is not. SearchProbableMatch requires a different
    ''' document number, so a row never appears in both results for the same arguments.
    ''' </summary>
    Public Function SearchPartialMatch(ByVal taxperiod As String, ByVal maxdate As String, ByVal monthnumber As Integer,
                                      ByVal companyid As Integer, ByVal gstin As String, ByVal documenttype As String,
                                      ByVal documentnumber As String, ByVal documentdate As String, ByVal lesstaxamt As Double,
                                      ByVal addtaxamount As Double, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim datatable As New DataTable
        Dim filterstring As String = ""
        Try
            ' Normalises the document date to yyyy/MM/dd text so it can be compared with b2_dt as
            ' a literal. Date.Parse reads the input using the current culture and throws on text
            ' it cannot read; that lands in the Catch, and the new empty table is returned.
            documentdate = Date.Parse(documentdate).ToString("yyyy/MM/dd")
            ' Text values pass through EscapeSqlText, while monthnumber, companyid and the two
            ' amounts are written in unquoted as numbers. maxdate is compared as given, without
            ' reformatting.
            filterstring = "where (taxperiod='" & EscapeSqlText(taxperiod) & "') and (b2_dt<='" & EscapeSqlText(maxdate) & "') and (mnthno=" & monthnumber & ") and (coid=" & companyid & ") and (gstin='" & EscapeSqlText(gstin) & "') and (doc_type='" & EscapeSqlText(documenttype) & "') and (b2doc_no='" & EscapeSqlText(documentnumber) & "') and ((b2_dt<>'" & documentdate & "') or (b2taxval not between " & lesstaxamt & " and " & addtaxamount & ")) "
            datatable = Get2BMatchFilterData(filterstring, mysqlconn)
        Catch ex As Exception
            ' The bracketed prefix identifies the failing method; the table is then returned as it
            ' stands instead of rethrowing.
            XtraMessageBox.Show("[DataSaver : SearchPartialMatch]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return datatable
    End Function
    ''' <summary>
    ''' Uses the same filters as SearchPartialMatch, except that the document number must differ,
    ''' the date must equal documentdate and b2taxval must lie within lesstaxamt to addtaxamount
    ''' inclusive. With 995 and 1005, a same-date row under another number with value 1000 is
    ''' returned, and the same row with 1010 is not.
    ''' </summary>
    Public Function SearchProbableMatch(ByVal taxperiod As String, ByVal maxdate As String, ByVal monthnumber As Integer,
                                      ByVal companyid As Integer, ByVal gstin As String, ByVal documenttype As String,
                                      ByVal documentnumber As String, ByVal documentdate As String, ByVal lesstaxamt As Double,
                                      ByVal addtaxamount As Double, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim datatable As New DataTable
        Dim filterstring As String = ""
        Try
            documentdate = Date.Parse(documentdate).ToString("yyyy/MM/dd")
            filterstring = "where (taxperiod='" & EscapeSqlText(taxperiod) & "') and (b2_dt<='" & EscapeSqlText(maxdate) & "') and (mnthno=" & monthnumber & ") and (coid=" & companyid & ") and (gstin='" & EscapeSqlText(gstin) & "') and (doc_type='" & EscapeSqlText(documenttype) & "') and (b2doc_no<>'" & EscapeSqlText(documentnumber) & "') and (b2_dt='" & documentdate & "') and (b2taxval between " & lesstaxamt & " and " & addtaxamount & ") "
            datatable = Get2BMatchFilterData(filterstring, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SearchProbableMatch]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return datatable
    End Function

    ''' <summary>
    ''' Runs gstr2B_match with the whole filter as its one pwhere argument, so the text must already
    ''' be complete, including the leading where keyword that both callers supply. Errors are shown
    ''' here and swallowed, so callers receive the table as far as it was filled.
    ''' </summary>
    Private Function Get2BMatchFilterData(filterstring As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim datatable As New DataTable
        Try
            Using mysqlcmd As New MySql.Data.MySqlClient.MySqlDataAdapter("gstr2B_match", mysqlconn)
                mysqlcmd.SelectCommand.CommandType = CommandType.StoredProcedure
                ' The command timeout reuses the connection's ConnectionTimeout, so the connection
                ' string's connect timeout also limits how long the match query may run.
                mysqlcmd.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlcmd.SelectCommand.Parameters.AddWithValue("pwhere", filterstring)
                mysqlcmd.Fill(datatable)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : Get2BMatchFilterData]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return datatable
    End Function

    ''' <summary>
    ''' Records one file path in pdf_merge. With deleteinsert True the table is cleared first; with
    ''' False the path is appended to the rows already there. A set of files is therefore built by
    ''' one True call followed by False calls.
    ''' </summary>
    Public Sub SavePDFFilesToMerge(ByVal deleteinsert As Boolean, ByVal pdffile As String, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection)
        Dim purchaserinst As String = ""
        Try
            ' Doubling backslashes and single quotes keeps the path intact inside a MySQL string
            ' literal, so the stored value ends up with its original single backslashes and
            ' quotes.
            pdffile = pdffile.Replace("\", "\\").Replace("'", "''")
            If deleteinsert Then
                ' The delete and the insert travel in one command string, each followed by commit,
                ' so the old rows are gone before the new path is inserted.
                purchaserinst = "delete from pdf_merge; commit;"
                purchaserinst = purchaserinst & "insert into pdf_merge (fname) values ('" & pdffile & "'); commit;"
            Else
                purchaserinst = "insert into pdf_merge (fname) values ('" & pdffile & "'); commit;"
            End If
            _commonfnc.ExecuteQry(purchaserinst, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SavePDFFilesToMerge]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one machine_master row and returns True when ExecuteQuery reports success. A positive
    ''' trnsactionid is treated as an edit: rows with that trnasid are deleted and the new row is
    ''' inserted under the same id. Zero or less gets a new id from GetMaxNo.
    ''' </summary>
    Public Function SaveMachineMasterData(ByVal ChangeMachineMaster As Boolean, ByVal trnsactionid As Integer, ByVal strMACHINENO As String,
                                          ByVal strDESIGNNO As String, ByVal strBEAM_IN_PROD As String, ByVal strMASTER_NAME As String,
                                          ByVal strOPERATOR As String, ByVal strSHIFT_PROD As String, ByVal dblWASTAGE As Double, ByVal strPick As String,
                                          ByVal strWalftMatching As String, ByVal frmDate As String, ByVal toDate As String, ByVal dblEFFICACY As String,
                                          ByVal dblTotal_Shift_Prod As String, ByVal intOPERATOR2 As Integer, ByVal intOPERATOR3 As Integer,
                                          ByVal strBEAM_NO As String, ByVal dblBEAM_QTY As Double, ByVal dblWEFT_QTY As Double, ByVal dblProdQty As Double, ByVal strQUALITY As String,
                                          ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim returnres As Boolean = False
        Dim columnlist As String = ""
        Dim machinemaststr As String = ""
        Dim masterdt As New DataTable
        Dim machinemasterstr As String = ""
        Dim insertstring As String = ""
        Dim tActiveGNo As Integer = 0
        Dim deletestr As String = ""

        Try

            masterdt = _Services.GetSchema("machine_master", mysqlConn.Database, mysqlConn).Tables(0)

            If trnsactionid > 0 Then
                tActiveGNo = trnsactionid
                ' The transaction is opened only for edits, so the delete and the insert commit
                ' together. A new record sends only the insert and its commit.
                deletestr = "start transaction; delete from machine_master where trnasid=" & trnsactionid & ";" & vbCr
            Else
                tActiveGNo = _Services.GetMaxNo("machine_master", "trnasid", "", mysqlConn)
            End If

            machinemaststr = ""
            machinemasterstr = ""

            insertstring = "insert into `machine_master` (" & vbNewLine &
                           "                            `trnasid`," & vbNewLine &
                           "                            `machine_no`," & vbNewLine &
                           "                            `design_no` ," & vbNewLine &
                           "                            `beam_in_prod`," & vbNewLine &
                           "                            `master_name`, " & vbNewLine &
                           "                            `operator1`," & vbNewLine &
                           "                            `shift_prod` ," & vbNewLine &
                           "                            `wastage`," & vbNewLine &
                           "                            `pick` ," & vbNewLine &
                           "                            `weft_matching`," & vbNewLine &
                           "                            `input_date` ," & vbNewLine &
                           "                            `output_date` ," & vbNewLine &
                           "                            `efficacy`," & vbNewLine &
                           "                            `total_shift_prod`," & vbNewLine &
                           "                            `operator2`," & vbNewLine &
                           "                            `operator3` ," & vbNewLine &
                           "                            `beam_no`," & vbNewLine &
                           "                            `beam_qty`," & vbNewLine &
                           "                            `weft_qty`," & vbNewLine &
                           "                            `prod_qty`," & vbNewLine &
                           "                            `quality`,"

            ' Drops the trailing comma after the last column name before the values list is
            ' appended.
            insertstring = Mid(insertstring, 1, insertstring.Length - 1)

            ' Every value, numbers included, is written as a quoted literal in the same order as
            ' the column list. The two dates go through CDate, which follows the current culture
            ' and throws on unreadable text, and are sent as yyyy-MM-dd.
            insertstring = insertstring & ") values ( '" & tActiveGNo & "' ,'" & EscapeSqlText(strMACHINENO) & "' ,'" & EscapeSqlText(strDESIGNNO) & "' ,'" & EscapeSqlText(strBEAM_IN_PROD) & "' ,'" & EscapeSqlText(strMASTER_NAME) & "' ,'" & EscapeSqlText(strOPERATOR) & "' ,'" & EscapeSqlText(strSHIFT_PROD) & "' ,'" & dblWASTAGE & "' ,'" & EscapeSqlText(strPick) & "' ,'" & EscapeSqlText(strWalftMatching) & "' ,'" & CDate(frmDate).ToString("yyyy-MM-dd") & "' ,'" & CDate(toDate).ToString("yyyy-MM-dd") & "' ,'" & EscapeSqlText(dblEFFICACY) & "' ,'" & EscapeSqlText(dblTotal_Shift_Prod) & "' ,'" & intOPERATOR2 & "' ,'" & intOPERATOR3 & "' ,'" & EscapeSqlText(strBEAM_NO) & "' ,'" & dblBEAM_QTY & "' ,'" & dblWEFT_QTY & "' ,'" & dblProdQty & "' ,'" & EscapeSqlText(strQUALITY) & "'"

            insertstring = Mid(insertstring, 1, insertstring.Length) & "); commit;"

            ' The delete, when present, must come before the insert, or the delete would remove
            ' the freshly inserted row.
            machinemaststr = deletestr & insertstring & vbCr & machinemasterstr

            returnres = _Services.ExecuteQuery(machinemaststr, True, mysqlConn)


        Catch ex As Exception
            returnres = False
            XtraMessageBox.Show("[DataSaver : SavePurchaserData]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Sends a rollback only when the command held an edit's delete and the save did not
            ' report success. New records never trigger a rollback.
            If Not returnres AndAlso deletestr <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
            masterdt.Dispose()
        End Try

        Return returnres
    End Function

    ' EscapeSqlText is declared once for the whole partial class, in DataSaver.DoctorsAndDiagnosis.vb.

    Public Enum ModuleTypes As Integer
        ''' <summary>
        ''' The values are fixed explicitly, so integers stored or compared against these members
        ''' keep their meaning if the members are reordered.
        ''' </summary>
        GRAYPURCHASE = 0
        MILLOUTWARD = 1
        MILLINWARD = 2
    End Enum

End Class
