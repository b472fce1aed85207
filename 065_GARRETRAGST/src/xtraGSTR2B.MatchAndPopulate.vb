' Reconciles one purchase-register row at a time against imported 2B records, then builds a
' summary of the results. MatchData runs three database searches through dataSaver in a fixed
' order (exact, partial, probable) within a tax-value tolerance taken from TxtDiff. The first
' search that returns rows copies the 2B-side values into the row, sets its flg to 1, 2 or 3, and
' records the same flag in the database through Update2BXLFlag. PopulateSummaryGridData then
' counts and totals dtble_PR by doc_type and flg into fixed rows of GridViewSum, and adds per-type
' totals read from the database. The summary reflects whatever flg values the rows hold when it is
' called, so matching has to finish first.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Utility
Imports GARRETRA.Validator
Imports DevExpress.Spreadsheet
Imports GARRETRA.Printer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors

Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm


#Region "MATCHING"


    ''' <summary>
    ''' Stops at the first search that returns rows and reads only that result's first row, even
    ''' when several rows come back. If all three searches return nothing, the row and the database
    ''' flags are left unchanged. Errors are shown and swallowed, so a caller looping over rows
    ''' carries on with the next row.
    ''' </summary>
    Private Sub MatchData(ByVal prdRow As DataRow, ByVal taxperiod As String)
        Dim gstin As String = ""
        Dim doc_type As String = ""
        Dim doc_no As String = ""
        Dim doc_dt As String = ""
        Dim taxbleval As Double = 0
        Dim taxval As Double = 0
        Dim mnthno As Integer = 0
        Dim fdate As String = ""
        Dim trnasid As Integer = 0
        Dim remarks As String = ""
        Dim row() As DataRow
        ' Val gives 0 for empty or non-numeric text, so the tolerance becomes zero. For example,
        ' TxtDiff "5" with taxval 1000 gives a window of 995 to 1005.
        Dim difference As Double = Val(Me.TxtDiff.Text)
        Dim gstrval As Double = 0
        Dim gstrval2 As Double = 0
        Dim eFinancialYear As String = ""
        Dim dtble As DataTable = Nothing
        ' This sits outside the Try, so unparseable TxtDataTo text throws to the caller. A "/" in
        ' a custom format string is replaced by the current culture's date separator.
        Dim fperiod As String = DateTime.Parse(Me.TxtDataTo.Text).ToString("yyyy/MM/dd")

        Try
            ' Each column is converted implicitly to the local's type, so a DBNull in any of these
            ' columns throws here. The Catch below then abandons matching for this row.
            gstin = prdRow.Item("gstin")
            gstin = gstin.ToUpper.Trim()

            doc_type = prdRow.Item("doc_type")

            doc_no = prdRow.Item("doc_no")
            ' Upper-casing and trimming normalise the number, and single quotes are
            ' backslash-escaped in MySQL style before the number is passed to the searches.
            doc_no = doc_no.ToUpper.Trim().Replace("'", "\'")

            doc_dt = prdRow.Item("doc_dt")
            taxbleval = prdRow.Item("taxbleval")
            taxval = prdRow.Item("taxval")
            mnthno = prdRow.Item("mnthno")

            eFinancialYear = ""

            ' gstrval2 is the lower bound and gstrval the upper bound of the tax value accepted by
            ' all three searches.
            gstrval2 = taxval - difference
            gstrval = taxval + difference

            ''search exact match
            dtble = dataSaver.SearchExactMatch(taxperiod, fperiod, mnthno, company_id, gstin, doc_type, doc_no, doc_dt, gstrval2, gstrval, mysqlConn)

            ' Exact match found (flag 1). The result supplies the 2B document's number, date,
            ' values and fdate.
            If dtble.Rows.Count > 0 Then
                trnasid = dtble.Rows(0).Item("trnasid")
                ' doc_no is overwritten with the 2B document number before Update2BXLFlag runs, so
                ' the database flag is keyed by the 2B-side number rather than the
                ' purchase-register number.
                doc_no = dtble.Rows(0).Item("b2doc_no")
                doc_dt = dtble.Rows(0).Item("b2doc_dt")
                taxbleval = dtble.Rows(0).Item("b2taxbleval")
                taxval = dtble.Rows(0).Item("b2taxval")

                fdate = dtble.Rows(0).Item("fdate")

                '' update config flag to 1 
                dataSaver.Update2BXLFlag(taxperiod, 1, company_id, gstin, doc_no, doc_type, mysqlConn)

                prdRow.Item("flg") = 1

                ' The 2B values go into the b2 columns, so the row's own doc_no, doc_dt, taxbleval
                ' and taxval stay as registered.
                prdRow.Item("b2doc_no") = doc_no
                prdRow.Item("b2doc_dt") = doc_dt
                prdRow.Item("b2taxbleval") = taxbleval
                prdRow.Item("b2taxval") = taxval
                prdRow.Item("fdate") = fdate
                ' AcceptChanges on the whole table commits this edit and any other pending edits,
                ' returning every row to Unchanged. Anything relying on RowState will not see
                ' these edits as changes.
                dtble_PR.AcceptChanges()

                ' Leaving here keeps the weaker searches from running, so each row gets at most
                ' one flag per call.
                Exit Sub
            End If

            'search partial match
            dtble = dataSaver.SearchPartialMatch(taxperiod, fperiod, mnthno, company_id, gstin, doc_type, doc_no, doc_dt, gstrval2, gstrval, mysqlConn)

            ' Partial match (flag 2), reached only when the exact search returned nothing. It uses
            ' the same arguments and the same copy-back steps.
            If dtble.Rows.Count > 0 Then
                trnasid = dtble.Rows(0).Item("trnasid")

                doc_no = dtble.Rows(0).Item("b2doc_no")
                doc_dt = dtble.Rows(0).Item("b2doc_dt")
                taxbleval = dtble.Rows(0).Item("b2taxbleval")
                taxval = dtble.Rows(0).Item("b2taxval")

                fdate = dtble.Rows(0).Item("fdate")

                '' update config flag to 2 
                dataSaver.Update2BXLFlag(taxperiod, 2, company_id, gstin, doc_no, doc_type, mysqlConn)


                ' Flag 2 rows are shown negated in the summary grid.
                prdRow.Item("flg") = 2

                prdRow.Item("b2doc_no") = doc_no
                prdRow.Item("b2doc_dt") = doc_dt
                prdRow.Item("b2taxbleval") = taxbleval
                prdRow.Item("b2taxval") = taxval
                prdRow.Item("fdate") = fdate
                dtble_PR.AcceptChanges()

                Exit Sub
            End If


            'search probable match

            dtble = dataSaver.SearchProbableMatch(taxperiod, fperiod, mnthno, company_id, gstin, doc_type, doc_no, doc_dt, gstrval2, gstrval, mysqlConn)


            ' Probable match (flag 3) is the last attempt. If it also returns nothing, the method
            ' ends without touching the row.
            If dtble.Rows.Count > 0 Then

                trnasid = dtble.Rows(0).Item("trnasid")

                doc_no = dtble.Rows(0).Item("b2doc_no")
                doc_dt = dtble.Rows(0).Item("b2doc_dt")
                taxbleval = dtble.Rows(0).Item("b2taxbleval")
                taxval = dtble.Rows(0).Item("b2taxval")

                fdate = dtble.Rows(0).Item("fdate")

                ''update config flag to 3 
                dataSaver.Update2BXLFlag(taxperiod, 3, company_id, gstin, doc_no, doc_type, mysqlConn)

                prdRow.Item("flg") = 3
                prdRow.Item("b2doc_no") = doc_no
                prdRow.Item("b2doc_dt") = doc_dt
                prdRow.Item("b2taxbleval") = taxbleval
                prdRow.Item("b2taxval") = taxval
                prdRow.Item("fdate") = fdate

                ' Same commit step as the other branches, so every successful match leaves
                ' dtble_PR with no pending changes.
                dtble_PR.AcceptChanges()
                Exit Sub
            End If

        Catch ex As Exception
            ' The method name is prefixed to the message so the failing step can be identified,
            ' and the exception is not rethrown.
            XtraMessageBox.Show("[MatchData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
            dtble = Nothing
        End Try
    End Sub


#End Region


#Region "POPULATE"
    ''' <summary>
    ''' Writes into fixed GridViewSum row indices, so the grid must already contain at least 18
    ''' rows. Regular uses rows 0, 1, 2, 4 and 5, Credit Note uses 6, 7, 8, 10 and 11, and Debit
    ''' Note uses 12, 13, 14, 16 and 17, each block six rows after the last. Rows 3, 9 and 15 are
    ''' not written here. Returns True only when every write succeeds.
    ''' </summary>
    Private Function PopulateSummaryGridData(ByVal taxPeriod As String) As Boolean
        Dim result As Boolean = False

        Dim drow() As DataRow
        Dim regorodadoc As Object
        Dim regorodatxbleval As Object
        Dim regorodatxval As Object
        Dim dtbleSummmary As DataTable = Nothing
        Try
            ''REGULAR
            '' FLAG 1
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Regular' and flg=1")
            ' Sum over no matching rows yields DBNull, so each aggregate falls back to 0 before it
            ' is written to the grid.
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Regular' and flg=1")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Regular' and flg=1")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            ' Exact matches (flag 1) are shown with their stored sign.
            GridViewSum.SetRowCellValue(0, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(0, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(0, "taxval", regorodatxval)

            ''REGULAR
            '' FLAG 2
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Regular' and flg=2")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Regular' and flg=2")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Regular' and flg=2")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(1, "nodocs", regorodadoc)
            ' Late-bound Object multiplication flips the sign. For example, two flag-2 rows with
            ' taxable values 500 and 700 sum to 1200, and the grid shows -1200. The document count
            ' is not negated.
            GridViewSum.SetRowCellValue(1, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(1, "taxval", regorodatxval * -1)

            ''REGULAR
            '' FLAG 3
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Regular' and flg=3")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Regular' and flg=3")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Regular' and flg=3")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(2, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(2, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(2, "taxval", regorodatxval * -1)

            ' These figures come from the database, not from dtble_PR. An empty result shows
            ' zeros, but a DBNull inside a returned row is written to the grid as is.
            dtbleSummmary = dataSaver.Get2BXLDocumentSummary(taxPeriod, company_id, "Regular", "0", mysqlConn)
            If dtbleSummmary.Rows.Count > 0 Then
                regorodadoc = dtbleSummmary.Rows(0).Item("doc_count")

                regorodatxbleval = dtbleSummmary.Rows(0).Item("tot_taxableval")

                regorodatxval = dtbleSummmary.Rows(0).Item("tot_taxval")

            Else
                regorodadoc = 0
                regorodatxbleval = 0
                regorodatxval = 0
            End If
            ' Row 4 holds the database totals for Regular documents.
            GridViewSum.SetRowCellValue(4, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(4, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(4, "taxval", regorodatxval)


            ''Regular
            '' FLAG 0
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Regular' and flg=0")
            ' Rows still carrying flg 0 go into row 5 with their stored sign.
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Regular' and flg=0")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Regular' and flg=0")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(5, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(5, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(5, "taxval", regorodatxval)





            ''CREDIT NOTE
            '' FLAG 1
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Credit Note' and flg=1")
            ' Credit Note repeats the Regular layout six rows further down, and the doc_type
            ' filter text must match the stored doc_type values.
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Credit Note' and flg=1")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Credit Note' and flg=1")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(6, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(6, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(6, "taxval", regorodatxval)

            ''CREDIT NOTE
            '' FLAG 2
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Credit Note' and flg=2")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Credit Note' and flg=2")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Credit Note' and flg=2")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(7, "nodocs", regorodadoc)
            ' Flag 2 and flag 3 credit-note totals are negated the same way as Regular.
            GridViewSum.SetRowCellValue(7, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(7, "taxval", regorodatxval * -1)

            ''CREDIT NOTE
            '' FLAG 3
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Credit Note' and flg=3")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Credit Note' and flg=3")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Credit Note' and flg=3")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(8, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(8, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(8, "taxval", regorodatxval * -1)

            ' Same database summary call as for Regular, filtered to credit notes.
            dtbleSummmary = dataSaver.Get2BXLDocumentSummary(taxPeriod, company_id, "Credit Note", "0", mysqlConn)
            If dtbleSummmary.Rows.Count > 0 Then
                regorodadoc = dtbleSummmary.Rows(0).Item("doc_count")

                regorodatxbleval = dtbleSummmary.Rows(0).Item("tot_taxableval")

                regorodatxval = dtbleSummmary.Rows(0).Item("tot_taxval")

            Else
                regorodadoc = 0
                regorodatxbleval = 0
                regorodatxval = 0
            End If
            ' Row 10 holds the database totals for credit notes.
            GridViewSum.SetRowCellValue(10, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(10, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(10, "taxval", regorodatxval)


            ''CREDIT NOTE
            '' FLAG 0
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Credit Note' and flg=0")
            ' Flag-0 credit notes fill row 11.
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Credit Note' and flg=0")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Credit Note' and flg=0")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(11, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(11, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(11, "taxval", regorodatxval)

            ''DEBIT NOTE
            '' FLAG 1
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Debit Note' and flg=1")
            ' Debit Note repeats the layout twelve rows below Regular.
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Debit Note' and flg=1")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Debit Note' and flg=1")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(12, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(12, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(12, "taxval", regorodatxval)

            ''DEBIT NOTE
            '' FLAG 2
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Debit Note' and flg=2")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Debit Note' and flg=2")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Debit Note' and flg=2")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(13, "nodocs", regorodadoc)
            ' Flag 2 and flag 3 debit-note totals are negated the same way.
            GridViewSum.SetRowCellValue(13, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(13, "taxval", regorodatxval * -1)

            ''DEBIT NOTE
            '' FLAG 3
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Debit Note' and flg=3")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Debit Note' and flg=3")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Debit Note' and flg=3")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            GridViewSum.SetRowCellValue(14, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(14, "taxableval", regorodatxbleval * -1)
            GridViewSum.SetRowCellValue(14, "taxval", regorodatxval * -1)

            ' Same database summary call, filtered to debit notes, with zeros when no row is
            ' returned.
            dtbleSummmary = dataSaver.Get2BXLDocumentSummary(taxPeriod, company_id, "Debit Note", "0", mysqlConn)
            If dtbleSummmary.Rows.Count > 0 Then
                regorodadoc = dtbleSummmary.Rows(0).Item("doc_count")

                regorodatxbleval = dtbleSummmary.Rows(0).Item("tot_taxableval")

                regorodatxval = dtbleSummmary.Rows(0).Item("tot_taxval")

            Else
                regorodadoc = 0
                regorodatxbleval = 0
                regorodatxval = 0
            End If
            ' Row 16 holds the database totals for debit notes.
            GridViewSum.SetRowCellValue(16, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(16, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(16, "taxval", regorodatxval)

            ''DEBIT NOTE
            '' FLAG 0
            regorodadoc = dtble_PR.Compute("count(flg)", "doc_type='Debit Note' and flg=0")
            If IsDBNull(regorodadoc) Then regorodadoc = 0
            regorodatxbleval = dtble_PR.Compute("sum(taxbleval)", "doc_type='Debit Note' and flg=0")
            If IsDBNull(regorodatxbleval) Then regorodatxbleval = 0
            regorodatxval = dtble_PR.Compute("sum(taxval)", "doc_type='Debit Note' and flg=0")
            If IsDBNull(regorodatxval) Then regorodatxval = 0

            ' Flag-0 debit notes fill row 17, the last row this method writes.
            GridViewSum.SetRowCellValue(17, "nodocs", regorodadoc)
            GridViewSum.SetRowCellValue(17, "taxableval", regorodatxbleval)
            GridViewSum.SetRowCellValue(17, "taxval", regorodatxval)

            ' A failure part-way leaves earlier grid rows updated and later rows showing older
            ' values, even though False is returned.
            result = True
        Catch ex As Exception

            result = False
            ' The error is reported here and not rethrown, so the caller learns of it only through
            ' the False result.
            XtraMessageBox.Show("[PopulateSummaryGridData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            drow = Nothing

            dtbleSummmary = Nothing

        End Try
        ' The caller gets True only when the Try block ran to its end.
        Return result
    End Function


#End Region

End Class
