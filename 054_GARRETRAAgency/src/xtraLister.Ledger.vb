' Adds a ledger view to the lister form: from the selected party row it loads that account's
' transactions for the company period and shows them on a separate tab page with a running balance
' and totals. btnLedger_Click reads the party id from flxLister and calls LoadLedger, which fills
' flxLedger and flxTotal from the AG_LEDGER stored procedure; btnLedgerBack returns to the list.
' Other handlers keep the party details labels and bold row in step with the list selection, and
' refresh the search when the all-accounts option changes.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient

Partial Public Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds one integer per ledger grid column; the ledger code uses members with these names as
    ''' column indexes, so flxLedger and flxTotal share the same column positions.
    ''' </summary>
    Private Structure flxLCols
        Dim Company As Integer
        Dim [Date] As Integer
        Dim VoucherNo As Integer
        Dim BillNo As Integer
        Dim REFAC As Integer
        Dim DRAMT As Integer
        Dim CRAMT As Integer
        Dim Balance As Integer
        Dim REMK As Integer
    End Structure
    Private Sub btnLedgerBack_Click(sender As System.Object, e As System.EventArgs) Handles btnLedgerBack.Click
        tabCtrl.SelectedTabPageIndex = 0
        txtSearch.Select()
    End Sub
    Private Sub btnLedger_Click(sender As System.Object, e As System.EventArgs) Handles btnLedger.Click
        ' Row 0 is the fixed header, so a value below 1 means no party row is selected.
        If flxLister.Row < 1 Then Exit Sub
        Dim cID As Integer = Val(flxLister.GetDataDisplay(flxLister.Row, "P_ID"))
        ' LoadLedger returns False both when the procedure returns no rows and when it fails, so
        ' the message label covers either case.
        If LoadLedger(cID.ToString) = True Then
            lblLedgerMsg.Visible = False
            ' Row 1 is the first data row because LoadLedger keeps only the header before adding
            ' rows.
            flxLedger.Row = 1
            flxLedger.Col = flxLCol.Company
            tabCtrl.SelectedTabPageIndex = 3
            flxLedger.Select()
        Else
            lblLedgerMsg.Visible = True
        End If
    End Sub
    Private Sub flxLister_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flxLister.AfterRowColChange
        Try
            With flxLister
                If .Rows.Count > 1 Then
                    ' Runs only when the row changes, so moving between columns on the same row
                    ' does not redo the labels or fonts.
                    If e.OldRange.r1 <> e.NewRange.r1 Then
                        LBL_PHONE.Text = "Phone: " & .GetDataDisplay(e.NewRange.r1, "PGRP_PHONE")
                        LBL_GSTIN.Text = "GSTIN: " & .GetDataDisplay(e.NewRange.r1, "GSTIN")
                        LBL_PERSON.Text = "Contact Person: " & .GetDataDisplay(e.NewRange.r1, "PERSON")
                        lblAcGroup.Text = .GetDataDisplay(e.NewRange.r1, "ACGROUP")
                        ' Every data row is restyled on each move, leaving only the new current
                        ' row bold.
                        For ROWID As Integer = 1 To .Rows.Count - 1
                            If ROWID = e.NewRange.r1 Then
                                .GetCellRange(e.NewRange.r1, 0, e.NewRange.r1, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Font.FontFamily, Font.Size, System.Drawing.FontStyle.Bold)
                            Else
                                .GetCellRange(ROWID, 0, ROWID, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Font.FontFamily, Font.Size, System.Drawing.FontStyle.Regular)
                            End If
                        Next
                    End If
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TXT_BROK_PERC_Enter(sender As Object, e As System.EventArgs) Handles TXT_BROK_PERC.Enter
        TXT_BROK_PERC.SelectAll()
    End Sub
    Private Function LoadLedger(ByVal acids As String) As Boolean
        LoadLedger = False
        Dim MT As New DataTable
        Dim mFRMDT As Date = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
        Dim mTODT As Date = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")
        ' The account ids go straight into an IN list, so the argument may be a single id or a
        ' comma-separated list.
        Dim mWhere As String = " where (garretra_agency.AcTrnasID IN (" & acids & ")) "
        Dim mORDERBY As String = "ORDER BY TRN_DT,VHNO,LPAD(BIL_CHQNO,15,'''0''')"
        Dim mTITLE As String = flxLister.GetDataDisplay(flxLister.Row, "PARTY")
        Dim cnt As Integer = 0
        Dim Previousbalance As Double = 0.0
        Dim dramt As Double
        Dim cramt As Double
        Dim companyId As String = ""
        Try
            ' With the common ledger option the filter takes every company id as a comma-separated
            ' string; otherwise it uses only the current company.
            If CHK_COMN_LEDGER.Checked Then
                companyId = _COMNFUNC.GetComaSeperatedString("companymaster", "TrnasID", _CONN, False)
            Else
                companyId = _COMPANYID.ToString
            End If
            mWhere = mWhere & " AND (garretra_agency.CompanyID IN(" & companyId & ")) "

            GroupControl2.Text = "General Ledger - " & mTITLE & " [" & mFRMDT.ToString("dd/MM/yyyy") & "-" & mTODT.ToString("dd/MM/yyyy") & "]"
            Cursor = Cursors.WaitCursor
            ' The same account and company filter is sent twice, as pACID/pCOID values and inside
            ' pWHERE; dates go in yyyy/MM/dd form while the title shows dd/MM/yyyy.
            Using SDA As New MySqlDataAdapter("AG_LEDGER", _CONN)
                SDA.SelectCommand.CommandType = CommandType.StoredProcedure
                SDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                SDA.SelectCommand.Parameters.AddWithValue("pFRMDT", mFRMDT.ToString("yyyy/MM/dd"))
                SDA.SelectCommand.Parameters.AddWithValue("pTODT", mTODT.ToString("yyyy/MM/dd"))
                SDA.SelectCommand.Parameters.AddWithValue("pACID", acids)
                SDA.SelectCommand.Parameters.AddWithValue("pCOID", companyId)
                SDA.SelectCommand.Parameters.AddWithValue("pHAVING", "")
                SDA.SelectCommand.Parameters.AddWithValue("pPERRIOD", "")

                SDA.SelectCommand.Parameters.AddWithValue("pTITLE", "")
                SDA.SelectCommand.Parameters.AddWithValue("pWHERE", mWhere)
                SDA.SelectCommand.Parameters.AddWithValue("pORDERBY", mORDERBY)
                SDA.SelectCommand.Parameters.AddWithValue("pREFAC", 0)
                SDA.Fill(MT)
            End Using
            ' When no rows come back the function returns False and leaves the previous grid
            ' contents in place.
            If MT.Rows.Count > 0 Then
                With flxLedger
                    ' Cutting to one row clears old data but keeps the header, so after adding
                    ' MT.Rows.Count rows the counter cnt (from 1) matches each grid row.
                    .Rows.Count = 1
                    .BeginUpdate()
                    Try
                    .Rows.Add(MT.Rows.Count)
                    For Each ROW As DataRow In MT.Rows
                        cnt = cnt + 1
                        ' The running balance is updated before it is written, so each row shows
                        ' the balance including itself: DR 100 then CR 40 gives 100.00 then 60.00.
                        Previousbalance = Previousbalance + Val(ROW.Item("DRAMT")) - Val(ROW.Item("CRAMT"))
                        .Cols(flxLCol.Company).Item(cnt) = ROW.Item("COM")
                        .Cols(flxLCol.[Date]).Item(cnt) = Date.Parse(ROW.Item("TRN_DT")).ToString("dd/MM/yyyy")

                        .Cols(flxLCol.VoucherNo).Item(cnt) = ROW.Item("VHNO")
                        .Cols(flxLCol.BillNo).Item(cnt) = ROW.Item("BIL_CHQNO")
                        .Cols(flxLCol.REFAC).Item(cnt) = ROW.Item("REFAC")
                        .Cols(flxLCol.DRAMT).Item(cnt) = Val(ROW.Item("DRAMT")).ToString("0.00")
                        .Cols(flxLCol.CRAMT).Item(cnt) = Val(ROW.Item("CRAMT")).ToString("0.00")
                        .Cols(flxLCol.Balance).Item(cnt) = Previousbalance.ToString("0.00")
                        ' Remarks are shown in proper case regardless of how they are stored.
                        .Cols(flxLCol.REMK).Item(cnt) = StrConv(ROW.Item("REMARK"), vbProperCase)

                        dramt = dramt + Val(ROW.Item("DRAMT"))
                        cramt = cramt + Val(ROW.Item("CRAMT"))
                    Next
                    Finally
                        ' EndUpdate runs in Finally so the grid resumes painting even if a row
                        ' fails; the outer Catch then reports the error.
                        .EndUpdate()
                    End Try
                    ' The totals row uses the same column indexes, and its balance, debit total
                    ' minus credit total, equals the last running balance.
                    flxTotal.Item(0, flxLCol.DRAMT) = dramt.ToString("0.00")
                    flxTotal.Item(0, flxLCol.CRAMT) = cramt.ToString("0.00")
                    flxTotal.Item(0, flxLCol.Balance) = (dramt - cramt).ToString("0.00")
                End With
                LoadLedger = True
            End If
        Catch ex As Exception
            LoadLedger = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadLedger]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The cursor is restored on every path, including errors.
            MT.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function
    Private Sub CMB_FIELDS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CMB_FIELDS.KeyDown
        ' Only a plain Enter with no modifier keys is turned into a Ctrl+H keystroke sent to the
        ' focused control.
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.Enter Then
            SendKeys.Send("^(H)")
        End If
    End Sub
    ''' <summary>
    ''' Checking the box clears the customer filter (0), and unchecking restores the id kept in the
    ''' checkbox Tag, after which the list is searched again.
    ''' </summary>
    Private Sub CHK_ALL_AC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_ALL_AC.CheckedChanged
        If CHK_ALL_AC.Checked Then
            _CustomerID = 0
        Else
            _CustomerID = Val(CHK_ALL_AC.Tag)
        End If
        SearchText()
    End Sub
End Class
