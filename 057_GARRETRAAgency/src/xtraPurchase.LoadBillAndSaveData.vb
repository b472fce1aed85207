' Moves one bill between billmaster and one row of the entry grid. LoadBill reads a stored bill,
' with its company, customer, supplier and transporter names joined in, and writes it into a grid
' row. The old-bills button and Enter on the voucher box each look up a bill id and pass it to
' LoadBill. SaveData reads the current row back and checks it cell by cell with ValidateEntries.
' It then rewrites the billmaster row through SaveShortBillMaster and a follow-up UPDATE, writes
' the agency ledger rows, and puts the ids back on the row. Dates are held in the grid as text,
' and GridDate turns that text back into Date values for saving.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

''' <summary>
''' The private methods and event handlers of the agency purchase short entry that its pieces call
''' or that its controls raise: one grid row is one bill, loaded from and saved to billmaster, with
''' its two agency ledger rows in garretra_agency (the supplier credited, the customer debited).
''' </summary>
Partial Public Class xtraPurchase

    ''' <summary>
    ''' A grid date: the grid shows dd/MM/yyyy and the dispatch form hands back yyyy/MM/dd.
    ''' </summary>
    Private Shared Function GridDate(ByVal text As String) As Date
        Dim d As Date
        ' The exact patterns are tried first: day-first from the grid (with or without leading
        ' zeros) and year-first with / or - from the dispatch form. A day-first text therefore
        ' never depends on the machine's culture.
        If Date.TryParseExact(text.Trim, New String() {"dd/MM/yyyy", "d/M/yyyy", "yyyy/MM/dd", "yyyy-MM-dd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        ' Text that matches none of the patterns goes to Date.Parse under the current culture. It
        ' throws on unreadable text, and each caller's Catch reports that error.
        Return Date.Parse(text)
    End Function

    ''' <summary>
    ''' Puts the stored bill on a row of the grid (its own row when it is shown already, else the
    ''' blank last row or a new one) and makes that row current. Returns False when no such bill
    ''' exists or it cannot be read.
    ''' </summary>
    Private Function LoadBill(ByVal pbillid As Integer) As Boolean
        Dim dt As New DataTable
        Try
            ' The LEFT JOINs keep the bill even when its company, customer, supplier or
            ' transporter record is missing. IFNULL turns those names into empty text, and CONCAT
            ' builds the 'Name [Code]' form the grid shows.
            Using cmd As New MySqlCommand("SELECT b.TrnasID, b.VoucherNo, b.CoID, IFNULL(co.CoName,'') AS CoName, b.AcTrnasID, " & _
                    "IFNULL(CONCAT(cust.AcName,' [',cust.AcCode,']'),'') AS CUST, b.mnuAcTransID, IFNULL(CONCAT(supp.AcName,' [',supp.AcCode,']'),'') AS SUPP, " & _
                    "b.Bill, b.BillDate, b.tot_pcs, b.tot_qty, b.gamt, b.disc, b.igst_amt, b.NetAmount, b.LRNumber, b.LRDate, b.NoOfCases, b.LotNo, " & _
                    "IFNULL(t.TrnsName,'') AS TRNS, b.slips, b.Destination, b.Terms, b.Remarks, b.upd, b.tallied, b.dhara, b.PayDays, b.DueDate, b.signrecd " & _
                    "FROM billmaster b LEFT JOIN companymaster co ON (co.TrnasID = b.CoID) LEFT JOIN accountmaster cust ON (cust.TrnasID = b.AcTrnasID) " & _
                    "LEFT JOIN accountmaster supp ON (supp.TrnasID = b.mnuAcTransID) LEFT JOIN transportermaster t ON (t.TrnasID = b.TranportrCode) " & _
                    "WHERE b.TrnasID = @id;", _CONN)
                cmd.Parameters.AddWithValue("@id", pbillid)
                Using adp As New MySqlDataAdapter(cmd)
                    adp.Fill(dt)
                End Using
            End Using
            ' An unknown id leaves the grid untouched.
            If dt.Rows.Count = 0 Then Return False
            Dim b As DataRow = dt.Rows(0)
            With flxEntry
                Dim row As Integer = -1
                ' The loop does not stop at a match, so if the same id sat on two rows, the later
                ' row is used.
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(r, flxcols.billid)) = pbillid Then row = r
                Next
                If row < 0 Then
                    row = .Rows.Count - 1
                    ' The last row is reused only when it is a data row (index 1 or more) with
                    ' neither a bill id nor a supplier id. A grid holding only row 0, or one whose
                    ' last row already has a bill or a chosen supplier, gets a new row.
                    If row < 1 OrElse Val(.GetDataDisplay(row, flxcols.billid)) <> 0 OrElse Val(.GetDataDisplay(row, flxcols.suppid)) <> 0 Then
                        row = .Rows.Add().Index
                    End If
                End If
                ' The serial number is the row index padded to three digits, so row 7 shows 007.
                .SetData(row, flxcols.srno, row.ToString("000"))
                .SetData(row, flxcols.billid, b("TrnasID"))
                .SetData(row, flxcols.vhno, b("VoucherNo"))
                .SetData(row, flxcols.comid, b("CoID"))
                .SetData(row, flxcols.com, b("CoName"))
                .SetData(row, flxcols.custid, b("AcTrnasID"))
                .SetData(row, flxcols.cust, b("CUST"))
                ' The query selects no account group ids, so both group cells are reset to 0.
                .SetData(row, flxcols.custgrpid, 0)
                .SetData(row, flxcols.suppid, b("mnuAcTransID"))
                .SetData(row, flxcols.supp, b("SUPP"))
                .SetData(row, flxcols.supgrpid, 0)
                .SetData(row, flxcols.bill, b("Bill"))
                ' Dates are written as dd/MM/yyyy text, the first pattern GridDate tries when the
                ' row is saved.
                .SetData(row, flxcols.bdt, CDate(b("BillDate")).ToString("dd/MM/yyyy"))
                ' Val over the value's text turns a NULL (empty text) into 0, so missing numbers
                ' show as zero instead of throwing.
                .SetData(row, flxcols.pcs, CInt(Val(b("tot_pcs").ToString)))
                .SetData(row, flxcols.qty, Val(b("tot_qty").ToString))
                .SetData(row, flxcols.gamt, Val(b("gamt").ToString))
                .SetData(row, flxcols.rddisc, Val(b("disc").ToString))
                .SetData(row, flxcols.gst, Val(b("igst_amt").ToString))
                .SetData(row, flxcols.amt, Val(b("NetAmount").ToString))
                .SetData(row, flxcols.lrno, b("LRNumber").ToString)
                ' A NULL LR date falls back to the bill date, as the due date does below, so both
                ' cells hold a date GridDate can read.
                .SetData(row, flxcols.lrdt, CDate(If(IsDBNull(b("LRDate")), b("BillDate"), b("LRDate"))).ToString("dd/MM/yyyy"))
                .SetData(row, flxcols.cases, b("NoOfCases").ToString)
                .SetData(row, flxcols.item, b("LotNo").ToString)
                .SetData(row, flxcols.tranport, b("TRNS").ToString)
                .SetData(row, flxcols.slipno, b("slips").ToString)
                .SetData(row, flxcols.desti, b("Destination").ToString)
                .SetData(row, flxcols.terms, b("Terms").ToString)
                .SetData(row, flxcols.remark, b("Remarks").ToString)
                .SetData(row, flxcols.paid, Val(b("upd").ToString))
                .SetData(row, flxcols.tallied, Val(b("tallied").ToString))
                .SetData(row, flxcols.dhara, b("dhara").ToString)
                .SetData(row, flxcols.sDays, CInt(Val(b("PayDays").ToString)))
                .SetData(row, flxcols.duedate, CDate(If(IsDBNull(b("DueDate")), b("BillDate"), b("DueDate"))).ToString("dd/MM/yyyy"))
                .SetData(row, flxcols.signrecd, Val(b("signrecd").ToString))
                ' The dispatch details come with the stored bill.
                .SetData(row, flxcols.disSaved, 1)
                ' Making this the current row is what lets SaveData, which saves flxEntry.Row,
                ' save this bill next.
                .Row = row
            End With
            SetTotals()
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' The table is disposed on every path, including the early Return False when no row is
            ' found.
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves the bill of the current row once every cell of it is valid. A stored bill is written
    ''' again under its own id and voucher number with its paid and tally marks (kept on its row);
    ''' a new one takes the next id. Returns True when
    ''' the bill and its agency ledger rows were written.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim ok As Boolean = False
        Dim row As Integer = flxEntry.Row
        Try
            ' Row 0 is not a data row, so there is nothing to save.
            If row < 1 Then Return False
            Dim badCol As Integer = 0
            ' ValidateEntries shows its own message and sets badCol through its ByRef argument, so
            ' the first failing column takes focus and nothing is written.
            For c As Integer = 1 To flxEntry.Cols.Count - 1
                If Not ValidateEntries(row, c, badCol) Then
                    flxEntry.Col = badCol
                    flxEntry.Focus()
                    Return False
                End If
            Next
            Cursor = Cursors.WaitCursor
            With flxEntry
                ' A billid of 0 means the row has never been saved.
                Dim billid As Integer = CInt(Val(.GetDataDisplay(row, flxcols.billid)))
                Dim vhno As Integer = CInt(Val(.GetDataDisplay(row, flxcols.vhno)))
                Dim comid As Integer = CInt(Val(.GetDataDisplay(row, flxcols.comid)))
                ' A row with no company falls back to the current company.
                If comid = 0 Then comid = _COMPANYID
                Dim suppid As Integer = CInt(Val(.GetDataDisplay(row, flxcols.suppid)))
                Dim custid As Integer = CInt(Val(.GetDataDisplay(row, flxcols.custid)))
                Dim bill As String = .GetDataDisplay(row, flxcols.bill).Trim
                Dim bdt As Date = GridDate(.GetDataDisplay(row, flxcols.bdt))
                ' An empty LR date or due date falls back to the bill date.
                Dim lrdt As Date = If(.GetDataDisplay(row, flxcols.lrdt).Trim.Length > 0, GridDate(.GetDataDisplay(row, flxcols.lrdt)), bdt)
                Dim duedt As Date = If(.GetDataDisplay(row, flxcols.duedate).Trim.Length > 0, GridDate(.GetDataDisplay(row, flxcols.duedate)), bdt)
                Dim gamt As Double = Val(.GetDataDisplay(row, flxcols.gamt))
                Dim rddisc As Double = Val(.GetDataDisplay(row, flxcols.rddisc))
                Dim gst As Double = Val(.GetDataDisplay(row, flxcols.gst))
                Dim amt As Double = Val(.GetDataDisplay(row, flxcols.amt))
                Dim pcs As Integer = CInt(Val(.GetDataDisplay(row, flxcols.pcs)))
                Dim qty As Double = Val(.GetDataDisplay(row, flxcols.qty))
                ' The entry date comes from the date box when it holds a date, else it is today.
                Dim entryDate As Date = If(IsDate(msktxt_EDate.Text), GridDate(msktxt_EDate.Text), Now.Date)

                ' For a stored bill, the old billmaster row is removed first. The same billid and
                ' vhno are then passed on, so the rewritten bill keeps its id and voucher number.
                If billid > 0 Then
                    Using cmd As New MySqlCommand("DELETE FROM billmaster WHERE TrnasID=@id;", _CONN)
                        cmd.Parameters.AddWithValue("@id", billid)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
                ' The taxable amount is gross minus discount, so a gross of 1000 with a discount
                ' of 50 gives 950. The sign-received and paid cells are sent as whole-number text,
                ' such as 1 or 0.
                billid = _comndatasaver.SaveShortBillMaster(billid, vhno, comid, _MENUTYPE, suppid, custid, bill, bdt, .GetDataDisplay(row, flxcols.tranport), _
                                                            .GetDataDisplay(row, flxcols.lrno), lrdt, .GetDataDisplay(row, flxcols.cases), .GetDataDisplay(row, flxcols.remark), _
                                                            amt, _USERID, entryDate, .GetDataDisplay(row, flxcols.desti), .GetDataDisplay(row, flxcols.terms), pcs, qty, _
                                                            .GetDataDisplay(row, flxcols.item), gamt, amt, .GetDataDisplay(row, flxcols.dhara), CInt(Val(.GetDataDisplay(row, flxcols.sDays))), _
                                                            duedt, 0, "", bdt, 0, CInt(Val(.GetDataDisplay(row, flxcols.signrecd))).ToString, CInt(Val(.GetDataDisplay(row, flxcols.paid))).ToString, 0, bdt, 0, _CONN, _
                                                            ORTIME:=Now.ToString("HH:mm:ss"), TAXBLE_AMT:=gamt - rddisc, IGST_AMT:=gst)
                ' A non-positive id means the bill was not written. The function returns before
                ' the ledger or the row is touched, and Finally still resets the cursor.
                If billid <= 0 Then Return False
                ' The RD/discount, the tally mark and the slip have no place among SaveShortBillMaster's
                ' fields.
                Using cmd As New MySqlCommand("UPDATE billmaster SET disc=@disc, tallied=@tallied, slips=@slip WHERE TrnasID=@id;", _CONN)
                    cmd.Parameters.AddWithValue("@disc", rddisc)
                    cmd.Parameters.AddWithValue("@tallied", CInt(Val(.GetDataDisplay(row, flxcols.tallied))).ToString)
                    cmd.Parameters.AddWithValue("@slip", .GetDataDisplay(row, flxcols.slipno))
                    cmd.Parameters.AddWithValue("@id", billid)
                    cmd.ExecuteNonQuery()
                End Using
                ' The ledger save's result becomes the result of SaveData.
                ok = _comndatasaver.SaveGARRETRAAgency(True, _MENUTYPE, vhno, billid, bill, suppid, custid, amt, comid, bdt, pcs, qty, _
                                                       .GetDataDisplay(row, flxcols.remark), _USERID, Now.Date, _ACYEAR, _CONN, True)
                ' The ids go back onto the row, so a second save of the same row rewrites this
                ' bill, and ValidateEntries' duplicate checks exclude it by its TrnasID.
                .SetData(row, flxcols.billid, billid)
                .SetData(row, flxcols.vhno, vhno)
                .SetData(row, flxcols.comid, comid)
            End With
            SetTotals()
            ' SetBillCount re-queries the entry date's bills for the old-bills button. It is
            ' skipped while AUTO_UPDATE is set.
            If Not AUTO_UPDATE Then SetBillCount()
        Catch ex As Exception
            ok = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The cursor is reset on every exit, including the early Returns inside the Try.
            Cursor = Cursors.Default
        End Try
        Return ok
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' A saved bill opens a fresh row for the next one.
        If SaveData() Then InsertNewRowAtLast()
    End Sub

    Private Sub btnoldbills_Click(sender As Object, e As EventArgs) Handles btnoldbills.Click
        ' GridDate needs the entry date, so the bill list does not open without a valid one.
        If Not IsDate(msktxt_EDate.Text) Then Exit Sub
        Using frm As New xtrabilllist()
            ' Only a positive id returned by the list is loaded. Any other value leaves the grid
            ' as it is.
            Dim billid As Integer = frm.xShow(MdiParent, GridDate(msktxt_EDate.Text), _Services, _CONN)
            If billid > 0 Then LoadBill(billid)
        End Using
        flxEntry.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the voucher box opens the bill of that voucher number (of this company).
    ''' </summary>
    Private Sub txt_vhno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_vhno.KeyPress
        ' Any key other than Enter is left to the text box.
        If Asc(e.KeyChar) <> Keys.Enter Then Exit Sub
        e.Handled = True
        Try
            ' The lookup uses the current company and menu type, not the company on any row. LIMIT
            ' 1 takes a single id even if several bills share the voucher number.
            Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@co AND MenuType=@mt AND VoucherNo=@vh LIMIT 1;", _CONN)
                cmd.Parameters.AddWithValue("@co", _COMPANYID)
                cmd.Parameters.AddWithValue("@mt", _MENUTYPE)
                ' Val turns blank or non-numeric text into 0, which is looked up like any other
                ' voucher number.
                cmd.Parameters.AddWithValue("@vh", CInt(Val(txt_vhno.Text)))
                Dim id As Object = cmd.ExecuteScalar()
                ' ExecuteScalar returns Nothing when no row matches, and a NULL column arrives as
                ' DBNull, so both cases are tested.
                If IsNothing(id) OrElse IsDBNull(id) Then
                    XtraMessageBox.Show("Voucher " & Val(txt_vhno.Text) & " not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' LoadBill reports its own read errors, so its result is not checked here.
                    LoadBill(CInt(id))
                    flxEntry.Focus()
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[txt_vhno_KeyPress]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
