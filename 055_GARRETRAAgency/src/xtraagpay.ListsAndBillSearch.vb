' Supports the agency payment form's bill entry. It fills the broker and customer company pickers,
' sizes the grid columns, builds the entry type list, and looks up bills for a row of flx_entry.
' SearchBillAG returns bill rows whose column aliases LoadBillInf reads. For each bill,
' LoadBillInf first asks GetBillPreviousEntries whether other slips already hold entries for it;
' if so, LoadPreviousTrans handles the row and btn_remove_adj gets those slip ids, otherwise the
' bill's fields are written into the row and its detail rows are inserted. The first row whose
' type id is 0 counts as the primary bill, and the slip id kept in TXT_DATE.Tag decides whether
' changing that bill needs confirmation.
Imports GARRETRA.Common
Imports GARRETRA.Common.clsGeneral
Imports GARRETRA.Common.clsGLedger
Imports GARRETRA.Core.Config
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Printing.printing
Imports GARRETRA.Printer
Imports GARRETRA.Common.clsCustomers
Imports GARRETRA.Common.clsCompanies
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Column positions in flx_bills; its remarks index is the column that SetGrdCols stretches to
    ''' fill the grid.
    ''' </summary>
    Dim fcolbills As BillColumns
    ''' <summary>
    ''' Refills CMB_BROK_COMPANY with the companies allowed for USER_ID, then selects the entry for
    ''' COID; errors are shown with the method name and the list may stay partly filled.
    ''' </summary>
    Private Sub LoadCompanyList(COID As Integer)
        Dim bCmb As DevExpress.XtraEditors.ComboBoxEdit
        Dim bcoName As String
        Dim I As Integer
        Dim drow As DataRow
        Try
            bCmb = CMB_BROK_COMPANY
            bCmb.Properties.Items.Clear()
            bCmb.Properties.BeginUpdate()
            For Each drow In _COMNFUNC.GetCompaniesBasedOnUser(USER_ID, _CONN).Rows
                bCmb.Properties.Items.Add(New ItemData1(drow.Item("CoName"), drow.Item("TrnasID"), ""))
            Next drow
            bCmb.Properties.EndUpdate()
            bcoName = _SERVICES.GetCompanyName(COID, _CONN, "")
            For I = 0 To bCmb.Properties.Items.Count - 1
                ' Compares each item's display text with the name for COID, ignoring case, and
                ' takes the first match; with no match no index is selected here.
                If bCmb.Properties.Items(I).ToString.ToUpper = bcoName.ToUpper Then
                    bCmb.SelectedIndex = I
                    Exit For
                End If
            Next I
            bCmb = Nothing
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompanyList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as LoadCompanyList, but for CMB_CUST_COMPANY and with ItemData2 items built from
    ''' the name and TrnasID.
    ''' </summary>
    Private Sub LoadCustomerCompanyList(COID As Integer)
        Dim bCmb As DevExpress.XtraEditors.ComboBoxEdit
        Dim bcoName As String
        Dim I As Integer
        Dim drow As DataRow
        Try
            bCmb = CMB_CUST_COMPANY
            bCmb.Properties.Items.Clear()
            bCmb.Properties.BeginUpdate()
            For Each drow In _COMNFUNC.GetCompaniesBasedOnUser(USER_ID, _CONN).Rows
                bCmb.Properties.Items.Add(New ItemData2(drow.Item("CoName"), drow.Item("TrnasID")))
            Next drow
            bCmb.Properties.EndUpdate()
            bcoName = _SERVICES.GetCompanyName(COID, _CONN, "")
            For I = 0 To bCmb.Properties.Items.Count - 1
                If bCmb.Properties.Items(I).ToString.ToUpper = bcoName.ToUpper Then
                    bCmb.SelectedIndex = I
                    Exit For
                End If
            Next I
            bCmb = Nothing
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCustomerCompanyList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Copies width and visibility of every column from flx_entry and flx_bills onto their totals
    ''' grids, so the totals grids must have at least as many columns. It then widens the remarks
    ''' column of each grid to take up the space the other visible columns leave.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim itot As Integer = 0
        Try
            With Me.flx_entry
                For I As Integer = 0 To .Cols.Count - 1
                    Me.flxe_tot.Cols(I).Width = .Cols(I).Width
                    Me.flxe_tot.Cols(I).Visible = .Cols(I).Visible
                    If .Cols(I).Visible = True Then
                        If I = fcolent.remTerms Then
                        Else
                            itot = itot + (.Cols(I).Width)
                        End If
                    End If
                Next I
                ' Example: a grid 800 wide whose other visible columns sum to 600 gives remTerms
                ' 800 - 600 - 20 = 180.
                .Cols(fcolent.remTerms).Width = .Width - itot - 20
                Me.flxe_tot.Cols(fcolent.remTerms).Width = .Cols(fcolent.remTerms).Width
            End With
            itot = 0
            With Me.flx_bills
                For I As Integer = 0 To .Cols.Count - 1
                    Me.flx_binf_tot.Cols(I).Width = .Cols(I).Width
                    Me.flx_binf_tot.Cols(I).Visible = .Cols(I).Visible
                    If .Cols(I).Visible = True Then
                        If I = fcolbills.remarks Then
                        Else
                            itot = itot + (.Cols(I).Width)
                        End If
                    End If
                Next I
                ' The totals grid copies the new width, because the loop above copied the remarks
                ' width before it was changed.
                .Cols(fcolbills.remarks).Width = .Width - itot - 20
                Me.flx_binf_tot.Cols(fcolbills.remarks).Width = .Cols(fcolbills.remarks).Width
            End With
            ' Leaves the cursor in the customer box once the layout is done.
            Me.TXT_CUSTOMER.Select()
            Me.TXT_CUSTOMER.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub btn_Close_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the drop-down list of the type column from the add/less posting items and also
    ''' refreshes the shared DTBLE_ADDLESS table. Returns True only when the whole rebuild succeeds.
    ''' </summary>
    Private Function RefreshALLists() As Boolean
        Dim ALItemsList As String = "|SELECT BILL|"
        Dim drow As DataRow
        RefreshALLists = False
        Try
            With Me.flx_entry
                ' Clearing first means a failed fetch leaves the column with no list rather than a
                ' stale one.
                .Cols(fcolent.type).ComboList = ""
                DTBLE_ADDLESS = _SERVICES.GetAddLessACPostingItems(_CONN)
                For Each drow In DTBLE_ADDLESS.Rows
                    ALItemsList = ALItemsList & drow("ALDescptn").ToString.ToUpper & "|"
                    ' Lets the form handle pending events while rows are appended.
                    Application.DoEvents()
                Next
                ' Example: items Freight and Discount give "|SELECT
                ' BILL|FREIGHT|DISCOUNT|PAYMENT"; an empty table gives "|SELECT BILL|PAYMENT".
                ALItemsList = ALItemsList & "PAYMENT"
                .Cols(fcolent.type).ComboList = ALItemsList
            End With
            RefreshALLists = True
        Catch ex As Exception
            XtraMessageBox.Show("[RefreshALLists]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    Private Sub btn_refresh_Click(sender As Object, e As EventArgs) Handles btn_refresh.Click
        RefreshALLists()
    End Sub
    ''' <summary>
    ''' Returns pdate unchanged when IsDate accepts it; otherwise, or on an error, it returns
    ''' today's date as dd/MM/yyyy, so the caller always gets a date string.
    ''' </summary>
    Private Function ValidateDate(pdate As String) As String
        Dim sdate As String = Now.Date.ToString("dd/MM/yyyy")
        Try
            If Not IsDate(pdate) Then
                XtraMessageBox.Show("Invalid Date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                sdate = pdate
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateDate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return sdate
    End Function
    ''' <summary>
    ''' Finds the bills with number pbill for company pcoid and supplier psupp that belong to the
    ''' customer, or to the customer's whole group when group-wise payment is on. Returns one row
    ''' per bill; on failure the message is shown and the table comes back empty or partly filled.
    ''' </summary>
    Private Function SearchBillAG(pbill As String, pcust As Integer, psupp As Integer, pcoid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim dtble As New DataTable
        Dim GID As String = CStr(pcust)
        Dim sSql As String = ""
        ' GetPartyGroupIDs result goes straight into the IN list below, so it must be a
        ' comma-separated id list; it always uses _CONN, not mysqlconn.
        If _CUSTMR_GRPWISE_PAY = True Then
            GID = _COMNFUNC.GetPartyGroupIDs(CStr(pcust), _CONN)
        End If
        ' The left join with grouping gives one row per bill. A bill with no btrans lines yields a
        ' single null-joined row, so the ifnull sums fall back to the master pcs and qty totals.
        ' The aliases are read by LoadBillInf, and DataRow lookup ignores case, so BILLID matches
        ' billid.
        sSql = "Select billmaster.upd,billmaster.coid,billmaster.trnasid As billid," &
                "billmaster.bill As bill,billmaster.billdate As b_date,billmaster.terms As terms," &
                " billmaster.netamount As net_amt,billmaster.remarks As billrmk,billmaster.terms As bill_terms," &
                "sum(ifnull(btrans.pcs,billmaster.tot_pcs)) As tot_pcs,sum(ifnull(btrans.qty,billmaster.tot_qty)) As tot_qty," &
                " billmaster.taxble_amt,(billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt) As gst," &
                "billmaster.dhara,billmaster.dcnote,billmaster.mukadami As rd_amt,billmaster.postage As brk_amt," &
                " billmaster.others As tds_amt,billmaster.disc As disc_amt from billmaster " &
                "left join `btrans` On (billmaster.trnasid = `btrans`.billtransid) where (billmaster.bill = @bill) and (billmaster.coid =" & pcoid & ") and (billmaster.mnuactransid =" & psupp & ")" &
                " and  (billmaster.actrnasid in (" & GID & ")) and (billmaster.menutype=10001)" &
                " group by billmaster.trnasid;"

        Try
            Using APTSDB As MySqlDataAdapter = New MySqlDataAdapter(sSql, mysqlconn)
                ' Only the bill number is a parameter; a Nothing bill number is sent as an empty
                ' string.
                APTSDB.SelectCommand.Parameters.AddWithValue("@bill", If(pbill, ""))
                APTSDB.Fill(dtble)
            End Using
        Catch EX As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SearchBillAG]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dtble
    End Function
    ''' <summary>
    ''' Builds a quoted, comma-separated list of the bill/cheque numbers of every bill row (type id
    ''' 0) except mrow, e.g. for SQL IN clauses.
    ''' </summary>
    Private Function SelectedBills(mrow As Integer) As String
        Dim bills As String = ""
        Try
            With Me.flx_entry
                For J As Integer = 1 To .Rows.Count - 1
                    If (J = mrow) Then

                    Else
                        ' Val reads a blank or non-numeric type id as 0, as GetPrimeryBillRow does,
                        ' so the scan covers every row.
                        If Val(.GetDataDisplay(J, fcolent.typeid)) = 0 Then
                            bills = bills & "'" & .GetDataDisplay(J, fcolent.bchq) & "',"

                        End If
                    End If
                Next J
                If (bills.Trim.Length > 0) Then
                    ' Drops the trailing comma: rows holding A12 and B7 give "'A12','B7'"; no bill
                    ' rows give an empty string.
                    bills = Mid(bills, 1, bills.Length - 1)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectedBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bills
    End Function
    ''' <summary>
    ''' Fills grid row mRow from the bill rows in pDtble. Returns False when the user declines to
    ''' shift adjustments or an error occurs, and True otherwise.
    ''' </summary>
    Private Function LoadBillInf(pDtble As DataTable, mRow As Integer) As Boolean
        Dim drow As DataRow
        Dim oldvalue As String
        LoadBillInf = False
        Try
            ' Stays 0 unless the user confirms moving the primary bill, so InsertBillDetailRow
            ' only gets an old id in that case.
            _OLD_PRIMERY_BILL = 0
            With Me.flx_entry
                For Each drow In pDtble.Rows
                    ' When earlier slips for this bill were loaded by LoadPreviousTrans, the row
                    ' is left to that routine and nothing is written here.
                    If (GetBillPreviousEntries(drow("BILLID").ToString, mRow) = True) Then

                    Else
                        ' The confirmation applies only while an existing slip is open (non-zero
                        ' slip id in TXT_DATE.Tag) and mRow is the primary bill row.
                        If Not Val(Me.TXT_DATE.Tag) = 0 Then
                            If (mRow = GetPrimeryBillRow()) Then
                                ' Saved before any change so a refusal can put the typed bill
                                ' number back.
                                oldvalue = .GetDataDisplay(mRow, fcolent.billno)
                                If (Val(.GetDataDisplay(mRow, fcolent.billid)) <> Val(drow("BILLID"))) Then
                                    If XtraMessageBox.Show("Are you sure you want to shift the adjustments?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                        _OLD_PRIMERY_BILL = CInt(Val(.GetDataDisplay(mRow, fcolent.billid)))
                                        _NEW_PRIMERY_BILL = CInt(Val(drow("BILLID")))
                                    Else
                                        .Item(mRow, fcolent.billno) = oldvalue
                                        ' Leaves without filling the row, so LoadBillInf returns
                                        ' False.
                                        Exit Function

                                    End If
                                End If
                            End If
                        End If
                        ' Every row of pDtble is written into the same grid row, so with several
                        ' matching bills the last one stays.
                        .Item(mRow, fcolent.billid) = drow("BILLID")
                        .Item(mRow, fcolent.bchq) = drow("BILL")
                        .Item(mRow, fcolent.billno) = drow("BILL")
                        ' B_DATE goes through its string form into Date.Parse, then shows as
                        ' dd/MM/yyyy.
                        .Item(mRow, fcolent.bchqdt) = Format(Date.Parse(drow("B_DATE")), "dd/MM/yyyy")
                        .Item(mRow, fcolent.amt) = drow("NET_AMT")
                        .Item(mRow, fcolent.gamt) = drow("TAXBLE_AMT")
                        .Item(mRow, fcolent.gst) = drow("GST")
                        .Item(mRow, fcolent.remTerms) = drow("BILLRMK").ToString.Trim.ToUpper
                        ' The primary row passes the replaced bill id (0 if none was confirmed);
                        ' other rows always pass 0.
                        If (mRow = GetPrimeryBillRow()) Then
                            InsertBillDetailRow(drow("BILLID"), drow, mRow, _OLD_PRIMERY_BILL)
                        Else
                            InsertBillDetailRow(drow("BILLID"), drow, mRow, 0)
                        End If
                        SetBillDays()
                    End If

                Next
            End With
            LoadBillInf = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadBillInf]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first grid row from 1 whose type id reads as 0. Returns 0 when there is none,
    ''' since row 0 is never checked.
    ''' </summary>
    Private Function GetPrimeryBillRow() As Integer
        GetPrimeryBillRow = 0
        Try
            With Me.flx_entry
                For J As Integer = 1 To .Rows.Count - 1
                    If (Val(.GetDataDisplay(J, fcolent.typeid)) = 0) Then
                        GetPrimeryBillRow = J
                        Exit For
                    End If
                Next J
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetPrimeryBillRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Looks for other slips that already hold entries for the bills in billids, loads their lines
    ''' through LoadPreviousTrans, and stores the result in the shared PREV_VHRS_LOADED flag. Also
    ''' enables btn_remove_adj with those slip ids in its Tag, or disables it. Returns False on any
    ''' error.
    ''' </summary>
    Private Function GetBillPreviousEntries(billids As String, pmrow As Integer) As Boolean
        Dim sql As String = ""
        Dim dtble_bills As New DataTable
        Dim dtble_vhrs As New DataTable
        Dim dvhrs As DataRow
        Dim vhrs_list As String = ""
        Dim distDs As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            PREV_VHRS_LOADED = False
            ' billids is placed as is into an IN list, so it may be one id or a comma list; "0"
            ' skips the lookup.
            If billids <> "0" Then
                ' Excludes the slip being edited (its id is in TXT_DATE.Tag, 0 for a new slip) so
                ' its own lines do not count as previous entries.
                sql = "select distinct slipid as slip_id from recdtrn_trans_ag where (recdtrn_trans_ag.billid in (" & billids & ")) " &
                    "and (recdtrn_trans_ag.slipid <>" & Val(Me.TXT_DATE.Tag) & ") order by recdtrn_trans_ag.slipid;"
                Using sqlda As New MySqlDataAdapter(sql, _CONN)
                    sqlda.Fill(dtble_bills)
                End Using
                If dtble_bills.Rows.Count > 0 Then
                    For Each dvhrs In dtble_bills.Rows
                        vhrs_list = vhrs_list & dvhrs("SLIP_ID").ToString & ","
                    Next
                    If vhrs_list.Contains(",") Then
                        vhrs_list = Mid(vhrs_list, 1, vhrs_list.Length - 1)

                        ' Pulls every line of those slips with their bill details, ordered by slip
                        ' and serial number, which LoadPreviousTrans receives in that order.
                        sql = "select recdtrn_ag.trnasid as id,recdtrn_ag.voucherno as vh_no,recdtrn_ag.mnutype as menu_type," &
                              "recdtrn_ag.SlipNo,recdtrn_ag.slip, recdtrn_trans_ag.*,billmaster.tot_pcs,billmaster.tot_qty,billmaster.terms as bill_terms," &
                              "billmaster.rgbillids as bill_status,billmaster.Dhara,billmaster.taxble_amt,(billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt) as gst," &
                              "billmaster.dcnote, billmaster.MUKADAMI as RD_AMT,billmaster.POSTAGE AS BRK_AMT,billmaster.OTHERS AS TDS_AMT,billmaster.DISC AS DISC_AMT" &
                              " from recdtrn_ag inner join" &
                              " recdtrn_trans_ag on (recdtrn_ag.trnasid = recdtrn_trans_ag.slipid) inner " &
                              "join billmaster on (recdtrn_trans_ag.billid = billmaster.trnasid) where" &
                              " (recdtrn_ag.trnasid in (" & vhrs_list & ")) order by recdtrn_trans_ag.slipid,recdtrn_trans_ag.srno;"
                        Using sqlda As New MySqlDataAdapter(sql, _CONN)
                            sqlda.Fill(dtble_vhrs)
                        End Using
                        If dtble_vhrs.Rows.Count > 0 Then
                            ' The flag follows LoadPreviousTrans, so slips found but not loaded
                            ' still count as no previous entries.
                            PREV_VHRS_LOADED = LoadPreviousTrans(dtble_vhrs, pmrow)
                        Else
                            PREV_VHRS_LOADED = False
                        End If
                    End If
                End If
            End If
            If PREV_VHRS_LOADED = True Then
                Dim vhrs__snos As String = ""
                ' Keeps each slip id once: lines from slips 15, 15 and 22 give the Tag "15,22".
                distDs = dtble_vhrs.DefaultView.ToTable(True, "id")
                For Each dvhrs In distDs.Rows
                    vhrs__snos = vhrs__snos & dvhrs("id").ToString & ","
                Next
                If vhrs__snos.Contains(",") Then
                    btn_remove_adj.Enabled = True
                    vhrs__snos = Mid(vhrs__snos, 1, vhrs__snos.Length - 1)
                    btn_remove_adj.Tag = vhrs__snos
                Else
                    btn_remove_adj.Enabled = False
                End If
            Else
                btn_remove_adj.Enabled = False
            End If
        Catch ex As Exception
            PREV_VHRS_LOADED = False
            XtraMessageBox.Show("[GetBillPreviousEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The tables are disposed and the cursor restored on every path, including errors.
            dtble_bills.Dispose()
            dtble_vhrs.Dispose()
            If Not IsNothing(distDs) Then
                distDs.Dispose()
            End If
            Cursor = Cursors.Default
        End Try
        ' The same value is kept in PREV_VHRS_LOADED for other code on the form.
        Return PREV_VHRS_LOADED
    End Function
End Class
