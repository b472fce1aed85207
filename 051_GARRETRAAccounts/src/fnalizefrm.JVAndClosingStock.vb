' Posts the year-end closing journal voucher and manages the finalization screen's closing stock,
' totals and ledger drill-down. GenerateJV drives three saves in order: a master row in
' journaltrn, one detail row in journaltrn_trans linked by the master id, and a ledger posting
' through Services.SaveGARRETRATransaction. The voucher number chosen by SaveMasterData flows
' through the other two steps. Every step uses the shared CONN, COMPANY_ID and the date in
' txt_to_date. The grid handlers and total functions read cells by the column positions named in
' grdcol, and closing stock is kept in the final table per company.
Imports GARRETRA.Common

Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field holds a column position in the statement grids, with suffix 1 fields on one side
    ''' and suffix 2 fields on the other; the handlers below read cells through grdcols by these
    ''' field names.
    ''' </summary>
    Public Structure grdcol
        Dim particular1 As Integer
        Dim amount1 As Integer
        Dim menu_type1 As Integer
        Dim blank As Integer
        Dim particular2 As Integer
        Dim amount2 As Integer
        Dim menu_type2 As Integer
        Dim drpartyid As Integer
        Dim crpartyid As Integer
        Dim type As Integer
    End Structure

    ''' <summary>
    ''' Returns True only when all three saves succeed, and each save runs only if the one before it
    ''' succeeded. SaveMasterData and SaveTransactionData each commit their own transaction, so a
    ''' False result can follow rows that an earlier step already committed.
    ''' </summary>
    Private Function GenerateJV(ByVal pSOURCEAC_ID As Integer, _
                                ByVal pDESAC_ID As Integer, _
                                ByVal pISDEBIT As Boolean, _
                                ByVal pAMOUNT As Double, _
                                ByVal pREMARKS As String) As Boolean
        Dim blnflg As Boolean = False
        Dim TransMasterId As Integer = 0
        Dim intVoucher As Integer = 0
        Try
            ' intVoucher is passed ByRef and filled here, so it must be set before the detail and
            ' ledger steps use it.
            TransMasterId = SaveMasterData(intVoucher)
            ' SaveMasterData returns 0 on any failure, so this check stops the chain there.
            If TransMasterId > 0 Then
                If SaveTransactionData(TransMasterId, intVoucher, pREMARKS, pSOURCEAC_ID, pDESAC_ID, pISDEBIT, pAMOUNT) = True Then
                    ' The voucher number is passed twice, once as the voucher and once as the bill
                    ' id, matching how SaveTransactionData sends it as pbillid.
                    If SaveGARRETRATransaction(intVoucher, pISDEBIT, pAMOUNT, Date.Parse(txt_to_date.Text), pREMARKS, pSOURCEAC_ID, pDESAC_ID, TransMasterId, intVoucher) = True Then
                        blnflg = True
                    End If
                End If
            End If
        Catch ex As Exception
            blnflg = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GenerateJV", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
        GenerateJV = blnflg
    End Function

    ''' <summary>
    ''' Returns the new master id and sets voucher through ByRef, or returns 0 after rolling back
    ''' and showing the error.
    ''' </summary>
    Private Function SaveMasterData(ByRef voucher As Integer) As Integer
        Dim rs As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim trn As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        Dim mnuid As Integer = 0
        Try
            ' Both numbers are read before the transaction begins; the voucher query is limited to
            ' type 500 rows of the current company, so numbering is separate per company for these
            ' entries.
            mnuid = Services.GetMaxNo("journaltrn", "TrnasID", "", CONN)
            voucher = Services.GetMaxNo("journaltrn", "VoucherNo", "mnuType=500 AND CompanyID=" & COMPANY_ID.ToString, CONN)

            rs = CONN.CreateCommand : trn = CONN.BeginTransaction
            rs.CommandTimeout = CONN.ConnectionTimeout
            rs.CommandType = CommandType.StoredProcedure
            rs.CommandText = "Insert_journaltrn"
            rs.Transaction = trn
            rs.Parameters.AddWithValue("pTrnasID", mnuid)
            rs.Parameters.AddWithValue("pVoucherNo", voucher)
            rs.Parameters.AddWithValue("pSlipNo", "-100")
            ' Type 500 marks these closing entries and is passed again to
            ' Services.SaveGARRETRATransaction.
            rs.Parameters.AddWithValue("pmnuType", 500)
            rs.Parameters.AddWithValue("pCompanyID", COMPANY_ID)
            ' Date.Parse uses the current culture to read the text box, and the stored procedure
            ' receives it re-formatted as yyyy/MM/dd.
            rs.Parameters.AddWithValue("pTransDate", Format(Date.Parse(txt_to_date.Text), "yyyy/MM/dd"))
            rs.Parameters.AddWithValue("pUserID", USER_ID)
            rs.Parameters.AddWithValue("pslip", -100)
            rs.Parameters.AddWithValue("pbillcheq", "FINAL")
            rs.Parameters.AddWithValue("pAUTO_POST", "0")
            rs.ExecuteNonQuery()
            ' Committing here makes the master row permanent before the detail row is written.
            trn.Commit()
        Catch ex As Exception
            mnuid = 0
            If trn IsNot Nothing Then trn.Rollback()
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SaveMasterData", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        Finally
            rs.Dispose()
        End Try
        SaveMasterData = mnuid
    End Function

    ''' <summary>
    ''' Writes the single detail line for the voucher (pSrNo is always 1) and returns True only if
    ''' the insert and commit both succeed.
    ''' </summary>
    Private Function SaveTransactionData(ByVal MasterTransID As Integer, _
                                         ByVal VOUCHER As Integer, _
                                         ByVal remarks As String, _
                                         ByVal mainacid As Integer, _
                                         ByVal partyacid As Integer, _
                                         ByVal IsDEBIT As Boolean, _
                                         ByVal amount As Double) As Boolean
        Dim blnFlag As Boolean = False
        Dim rs As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim trn As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        Try
            rs = CONN.CreateCommand : trn = CONN.BeginTransaction
            rs.CommandTimeout = CONN.ConnectionTimeout
            rs.CommandType = CommandType.StoredProcedure
            rs.CommandText = "Insert_journaltrn_trans"
            rs.Transaction = trn
            ' The detail row id is read from journaltrn_trans itself, separately from the master
            ' id.
            rs.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("journaltrn_trans", "TrnasID", "", CONN))
            rs.Parameters.AddWithValue("pMasterTransID", MasterTransID)
            ' Mid keeps at most the first 60 characters, which are then trimmed and upper-cased;
            ' for example a 75-character remark is stored as its first 60 characters in capitals.
            rs.Parameters.AddWithValue("pRemarks", Mid(remarks, 1, 60).Trim.ToUpper)
            rs.Parameters.AddWithValue("pMainAcID", mainacid)
            rs.Parameters.AddWithValue("pPartyAcID", partyacid)
            ' The debit flag is sent as the text "1" or "0", not as a Boolean.
            rs.Parameters.AddWithValue("pDebit", IIf(IsDEBIT, "1", "0"))
            rs.Parameters.AddWithValue("pAmount", amount)
            rs.Parameters.AddWithValue("pSrNo", 1)
            rs.Parameters.AddWithValue("pbillid", VOUCHER)
            rs.Parameters.AddWithValue("palcode", 0)
            rs.Parameters.AddWithValue("palrate", 0)
            rs.Parameters.AddWithValue("palonamount", 0)
            rs.Parameters.AddWithValue("pbbalance", 0)
            rs.Parameters.AddWithValue("pcrremark", "")
            rs.ExecuteNonQuery()
            ' The flag is set before Commit, but if Commit throws, the Catch resets it to False
            ' and rolls back.
            blnFlag = True
            trn.Commit()
        Catch ex As Exception
            blnFlag = False
            If trn IsNot Nothing Then trn.Rollback()
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SaveMasterData", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        Finally
            rs.Dispose()
        End Try
        SaveTransactionData = blnFlag
    End Function

    ''' <summary>
    ''' Wraps the shared posting routine, turning any exception into False with a message so
    ''' GenerateJV sees a plain result.
    ''' </summary>
    Private Function SaveGARRETRATransaction(ByVal vhno As Integer, ByVal IsSourceACDebit As Boolean, _
                                     ByVal Amount As Double, ByVal TrDate As Date, _
                                     ByVal Remark As String, ByVal sourceid As Integer, _
                                     ByVal descacid As Integer, ByVal transid As Integer, _
                                     ByVal billid As Integer) As Boolean
        Dim blnFlag As Boolean = False
        Try
            ' The menu type 500 and transid tie this posting to the master row created by
            ' SaveMasterData, and IsSourceACDebit decides which of sourceid and descacid is the
            ' debit side.
            blnFlag = Services.SaveGARRETRATransaction(vhno, billid, "", sourceid, descacid, COMPANY_ID, 500, TrDate, Amount, 0, "", Date.Parse("26/05/1979"), 0, 0, 0, Remark, "1", USER_ID, "", Date.Parse("26/05/1979"), "", 0, 0, 0, 0, transid, AC_YEAR, IsSourceACDebit, CONN, 0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0)
        Catch ex As Exception
            blnFlag = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SaveGARRETRATransaction", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
        SaveGARRETRATransaction = blnFlag
    End Function

    Private Sub btn_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove.Click
        ' Button2 is the default, so pressing Enter answers No.
        If MessageBox.Show("Are you sure you want to remove the finalization entries?", My.Application.Info.Title & " - Confirm remove JVs", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            If RemoveData() Then
                btn_final.Enabled = True
                txt_stock.Enabled = True
                btn_remove.Enabled = False
                ' Both branches make the first two tabs visible again.
                tc.Tabs(0).Visible = True
                tc.Tabs(1).Visible = True
                ' The stock box is reloaded from the final table and shown with two decimals, for
                ' example 1234.5 becomes "1234.50".
                txt_stock.Text = GetSavedClosingStock.ToString("0.00")
                ' The print button's Tag follows the selected tab: index 0 gives 1 (trading),
                ' index 1 gives 2 (profit and loss), and any other index gives 3 (balance sheet).
                Select Case tc.SelectedTab.Index
                    Case 0
                        btn_print.Text = "&Print Trading Account [Ctrl+P]"
                        btn_print.Tag = 1
                    Case 1
                        btn_print.Text = "&Print Profit and Loss Account [Ctrl+P]"
                        btn_print.Tag = 2
                    Case Else
                        btn_print.Text = "&Print Balance Sheet [Ctrl+P]"
                        btn_print.Tag = 3
                End Select
                ' Resets the company's closed flag to '0' so the company counts as open again,
                ' then the load button rebuilds the statements.
                Dim str As String = "update companymaster set closed='0' where (trnasid=" & COMPANY_ID & "); commit;"
                Services.ExecuteQuery(str, True, CONN)
                btn_load.PerformClick()
            Else
                ' When RemoveData fails, the screen stays in its finalized state: finalizing and
                ' stock entry are off and remove stays available.
                btn_final.Enabled = False
                txt_stock.Enabled = False
                btn_remove.Enabled = True
                tc.Tabs(0).Visible = True
                tc.Tabs(1).Visible = True
            End If
            tc.Select()
            tc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the trading and profit-and-loss grids. A double-click on particular1 or amount1
    ''' opens the ledger of the drpartyid in that row, and any other column opens the crpartyid
    ''' ledger. Nothing opens when the id text is not a positive number.
    ''' </summary>
    Private Sub flx_TRD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_TRD.DoubleClick, flx_PL.DoubleClick
        Dim flg As C1.Win.C1FlexGrid.C1FlexGrid = sender
        With flg
            Me.Cursor = Cursors.WaitCursor
            If .Col = grdcols.particular1 Or .Col = grdcols.amount1 Then
                If Val(.GetDataDisplay(.Row, grdcols.drpartyid)) > 0 Then
                    Dim ledgfrm As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ' The start date text is "01/04/" followed by the part of AC_YEAR before its
                    ' first hyphen, and the end date comes from TXT_FOM_DT.
                    ledgfrm.LoadMeNow(Me.MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.drpartyid), "01/04/" & AC_YEAR.Split("-"c)(0), TXT_FOM_DT.Text, False)
                End If
            Else
                If Val(.GetDataDisplay(.Row, grdcols.crpartyid)) > 0 Then
                    Dim ledgfrm As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ledgfrm.LoadMeNow(Me.MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.crpartyid), "01/04/" & AC_YEAR.Split("-"c)(0), TXT_FOM_DT.Text, False)
                End If
            End If
            Me.Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Works like the trading grid handler with the sides swapped: particular1 and amount1 open the
    ''' crpartyid ledger, other columns open drpartyid. The ledger range runs from TXT_FOM_DT to
    ''' txt_to_date.
    ''' </summary>
    Private Sub flx_BS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_BS.DoubleClick
        Dim flg As C1.Win.C1FlexGrid.C1FlexGrid = sender
        With flg
            Me.Cursor = Cursors.WaitCursor
            If .Col = grdcols.particular1 Or .Col = grdcols.amount1 Then
                If Val(.GetDataDisplay(.Row, grdcols.crpartyid)) > 0 Then
                    Dim ledgfrm As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ledgfrm.LoadMeNow(Me.MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.crpartyid), TXT_FOM_DT.Text, txt_to_date.Text, False)
                End If
            Else
                If Val(.GetDataDisplay(.Row, grdcols.drpartyid)) > 0 Then
                    Dim ledgfrm As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ledgfrm.LoadMeNow(Me.MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.drpartyid), TXT_FOM_DT.Text, txt_to_date.Text, False)
                End If
            End If
            Me.Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Returns the companies chosen in the checked combo, or COMPANY_ID when the selection is blank
    ''' or reading it throws.
    ''' </summary>
    Private Function GetCompanies() As String
        GetCompanies = ""
        Try
            GetCompanies = chkcmbCompany.EditValue
            If GetCompanies.Trim.Length = 0 Then GetCompanies = COMPANY_ID
        Catch ex As Exception
            GetCompanies = COMPANY_ID
            MessageBox.Show("[GetCompanies]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Sums amount2 over every trading grid row whose menu_type2 is from 201 to 299 inclusive. Val
    ''' gives 0 for blank or text cells, so those rows are skipped. For example, types 201, 250 and
    ''' 300 with amounts 500, 300 and 100 give 800.
    ''' </summary>
    Private Function GetTotalSales() As Double
        GetTotalSales = 0
        Try
            With flx_TRD
                Dim r As Integer = 0
                For r = 0 To .Rows.Count - 1
                    Dim v As Double = Val(.GetDataDisplay(r, grdcols.menu_type2))
                    If v >= 201 AndAlso v <= 299 Then
                        GetTotalSales = GetTotalSales + Val(.GetDataDisplay(r, grdcols.amount2))
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show("[GetTotalSales]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Does the same for sales returns on the other side: menu_type1 from 701 to 799 inclusive,
    ''' summing amount1.
    ''' </summary>
    Private Function GetTotalSalesRetrun() As Double
        GetTotalSalesRetrun = 0
        Try
            With flx_TRD
                Dim r As Integer = 0
                For r = 0 To .Rows.Count - 1
                    Dim v As Double = Val(.GetDataDisplay(r, grdcols.menu_type1))
                    If v >= 701 AndAlso v <= 799 Then
                        GetTotalSalesRetrun = GetTotalSalesRetrun + Val(.GetDataDisplay(r, grdcols.amount1))
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show("[GetTotalSalesRetrun]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Reads stock from the first matching row of final for the current company. Returns 0 when no
    ''' row exists or the query fails.
    ''' </summary>
    Private Function GetSavedClosingStock() As Double
        GetSavedClosingStock = 0
        Dim str As String = ""
        Dim dt As New DataTable
        Try
            str = "select stock from final where (co_id=" & COMPANY_ID & ");"
            dt = _COMNFNC.GetData(str, CONN, False)
            If dt.Rows.Count > 0 Then
                GetSavedClosingStock = Val(dt.Rows(0)("stock"))
            End If
        Catch ex As Exception
            GetSavedClosingStock = 0
            MessageBox.Show("[GetSavedClosingStock]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the text box value through Val, so "12.5" saves 12.5 and non-numeric text saves 0.
    ''' Being an UPDATE, it changes nothing when final has no row for the company.
    ''' </summary>
    Private Sub SaveClosingStock()
        Dim str As String = ""
        Try
            str = "update final set stock = " & Val(txt_stock.Text) & " where (co_id=" & COMPANY_ID & "); commit;"
            _COMNFNC.ExecuteQry(str, CONN)
        Catch ex As Exception
            MessageBox.Show("[SaveClosingStock]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
