' Posts year-end closing vouchers from the trading and profit-and-loss grids, removes them again,
' and builds preview reports. FinalizeTrading and FinalizeProfitLoss walk the grids and call
' GenerateJV once per posting; GenerateJV chains SaveJVMasterData, SaveJVTransactionData and
' SaveSASJVTransaction. Each of these steps commits on its own, so a failure part-way leaves
' earlier postings in the database. Every posting uses menu type 500, and RemoveData deletes by
' that same type and company. The tab-change handler stores 1, 2 or 3 in BTN_PRINT.Tag, and
' GenerateReportData reads that value to choose the trading, P&L or balance-sheet report.
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm


#Region "FINALIZING FUNCTIONS"

    ''' <summary>
    ''' Posts one voucher for each trading-grid row that has a party id. The credit side uses
    ''' amount2 and is posted first; the debit side uses amount1 and follows. Every voucher is
    ''' posted against the trading account. Party id -1 is replaced by the stock account, 200000000
    ''' by the P&amp;L account, and any other value is used as the account id itself. Returns False
    ''' when an exception escapes or when a GenerateJV returns False, which also stops the
    ''' remaining postings.
    ''' </summary>
    Private Function FinalizeTrading() As Boolean
        ' Starts as False so that every Exit Function below returns failure without further
        ' assignment.
        FinalizeTrading = False
        ' The account ids come from the Tag of each text box rather than its Text; Val turns them
        ' into numbers.
        Dim STK_AC As Integer = Val(TXT_STK_AC.Tag)
        Dim TRD_AC As Integer = Val(TXT_TRD_AC.Tag)
        Dim PL_AC As Integer = Val(TXT_PL_AC.Tag)

        Try
            With flx_TRD
                ' Every credit row is posted before any debit row. If row 2's credit posting
                ' fails, row 1's credit voucher is already saved and no debit rows are posted.
                For r As Integer = .Rows.Fixed To .Rows.Count - 1
                    ' A blank party cell has a trimmed length of 0, which converts to False, so
                    ' that row is skipped.
                    If .GetDataDisplay(r, grdcols.crpartyid).Trim.Length Then
                        Select Case Val(.GetDataDisplay(r, grdcols.crpartyid))
                            Case -1
                                If Not GenerateJV(STK_AC, TRD_AC, True, Val(.GetDataDisplay(r, grdcols.amount2)), "Auto TR Finalization") Then Exit Function
                            Case 200000000
                                If Not GenerateJV(PL_AC, TRD_AC, True, Val(.GetDataDisplay(r, grdcols.amount2)), "Auto TR Finalization") Then Exit Function
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(r, grdcols.crpartyid)), TRD_AC, True, Val(.GetDataDisplay(r, grdcols.amount2)), "Auto TR Finalization") Then Exit Function
                        End Select
                    End If
                Next

                ' This pass repeats the credit pass for the debit side and passes False as the
                ' debit flag.
                For r As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(r, grdcols.drpartyid).Trim.Length Then
                        Select Case Val(.GetDataDisplay(r, grdcols.drpartyid))
                            Case -1
                                If Not GenerateJV(STK_AC, TRD_AC, False, Val(.GetDataDisplay(r, grdcols.amount1)), "Auto TR Finalization") Then Exit Function
                            Case 200000000
                                If Not GenerateJV(PL_AC, TRD_AC, False, Val(.GetDataDisplay(r, grdcols.amount1)), "Auto TR Finalization") Then Exit Function
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(r, grdcols.drpartyid)), TRD_AC, False, Val(.GetDataDisplay(r, grdcols.amount1)), "Auto TR Finalization") Then Exit Function
                        End Select
                    End If
                Next
            End With
            ' Reached only when both passes complete without a failed GenerateJV.
            FinalizeTrading = True
        Catch ex As Exception
            FinalizeTrading = False
            XtraMessageBox.Show("[FinalizeTrading]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Posts the profit-and-loss grid against the P&amp;L account in the same two passes as
    ''' FinalizeTrading: credit rows with amount2 and flag True, then debit rows with amount1 and
    ''' flag False. Any negative party id is skipped instead of mapped, and party id 200000000 is
    ''' replaced by the capital account. Returns False on the first failed GenerateJV or on an
    ''' escaped exception.
    ''' </summary>
    Private Function FinalizeProfitLoss() As Boolean
        FinalizeProfitLoss = False
        Dim CAP_AC As Integer = Val(TXT_CAP_AC.Tag)
        Dim PL_AC As Integer = Val(TXT_PL_AC.Tag)

        Try
            With flx_PL
                For r As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(r, grdcols.crpartyid).Trim.Length Then
                        Select Case Val(.GetDataDisplay(r, grdcols.crpartyid))
                            ' Negative ids match here before Case Else, so rows with those special
                            ' ids produce no voucher.
                            Case Is < 0
                                'ignore
                            Case 200000000
                                ' The 200000000 row is routed to the capital account, with P&L as
                                ' the destination.
                                If Not GenerateJV(CAP_AC, PL_AC, True, Val(.GetDataDisplay(r, grdcols.amount2)), "Auto P&L Finalization") Then Exit Function
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(r, grdcols.crpartyid)), PL_AC, True, Val(.GetDataDisplay(r, grdcols.amount2)), "Auto P&L Finalization") Then Exit Function
                        End Select
                    End If
                Next

                ' Debit pass with the same mapping rules as the credit pass above.
                For r As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(r, grdcols.drpartyid).Trim.Length Then
                        Select Case Val(.GetDataDisplay(r, grdcols.drpartyid))
                            Case Is < 0
                                'ignore
                            Case 200000000
                                If Not GenerateJV(CAP_AC, PL_AC, False, Val(.GetDataDisplay(r, grdcols.amount1)), "Auto P&L Finalization") Then Exit Function
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(r, grdcols.drpartyid)), PL_AC, False, Val(.GetDataDisplay(r, grdcols.amount1)), "Auto P&L Finalization") Then Exit Function
                        End Select
                    End If
                Next
            End With
            ' Set only after both loops finish; an early Exit Function keeps the False set at
            ' entry.
            FinalizeProfitLoss = True
        Catch ex As Exception
            FinalizeProfitLoss = False
            XtraMessageBox.Show("[FinalizeProfitLoss]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every journaltrn master with mnutype 500 for this company, then its lines, then the
    ''' garretra rows with menutype 500. With no such masters it returns True without touching
    ''' anything. Otherwise the result is True only when every row gets through all three deletes;
    ''' the first row that fails stops the loop and the result is False.
    ''' </summary>
    Private Function RemoveData() As Boolean
        RemoveData = False

        Dim dt As New DataTable

        ' The masters are loaded first so their trnasid values can be used to delete the matching
        ' lines.
        Dim sql As String = "select * from journaltrn where (mnutype=500) and (companyid=" & COMPANY_ID.ToString & ");"
        Try
            ' Lets the form repaint before the blocking fetch and deletes.
            Application.DoEvents()
            Using da As New MySqlDataAdapter(sql, CONN)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                For Each r As DataRow In dt.Rows
                    ' Reset for each row so an earlier success cannot hide a later failure.
                    RemoveData = False
                    ' Each statement carries its own commit, so a master deleted here stays
                    ' deleted even if its line delete fails.
                    sql = "delete from journaltrn where trnasid=" & r("trnasid").ToString & "; commit;"
                    If common.ExecuteQry(sql, CONN) Then
                        sql = "delete from journaltrn_trans where mastertransid=" & r("trnasid").ToString & "; commit;"
                        If common.ExecuteQry(sql, CONN) Then
                            ' This delete is filtered by company and menu type only, not by the
                            ' current master row.
                            sql = "delete from garretra where (menutype=500) and (companyid=" & COMPANY_ID.ToString & "); commit;"
                            If common.ExecuteQry(sql, CONN) Then
                                RemoveData = True
                            End If
                        End If
                    End If
                    If Not RemoveData Then Exit For
                Next
            Else
                ' Having nothing to remove counts as success, so the caller re-enables
                ' finalization.
                RemoveData = True
            End If
        Catch ex As Exception
            RemoveData = False
            XtraMessageBox.Show("[RemoveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The DataTable is disposed on every path, including after an exception.
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds one voucher in three steps: the master row, one line, then the garretra transaction
    ''' dated from TXT_TO_DATE. Each step runs only if the previous one succeeded, and steps already
    ''' committed stay in place when a later one fails. A TXT_TO_DATE that will not parse under the
    ''' current culture is caught and returns False.
    ''' </summary>
    Private Function GenerateJV(ByVal pSOURCEAC_ID As Integer, _
                                ByVal pDESAC_ID As Integer, _
                                ByVal pISDEBIT As Boolean, _
                                ByVal pAMOUNT As Double, _
                                ByVal pREMARKS As String) As Boolean
        GenerateJV = False
        ' Document receives the master id and stays 0 if the master insert fails.
        Dim Document As Integer = 0
        Dim Voucher As Integer = 0

        Try
            ' Voucher is passed ByRef and filled with the new voucher number, which is then reused
            ' for the line's bill id and the garretra posting.
            Document = SaveJVMasterData(Voucher)
            ' A zero id signals that SaveJVMasterData failed, and the remaining steps are skipped.
            If Document > 0 Then
                If SaveJVTransactionData(Document, Voucher, pREMARKS, pSOURCEAC_ID, pDESAC_ID, pISDEBIT, pAMOUNT) Then
                    If SaveSASJVTransaction(Voucher, pISDEBIT, pAMOUNT, _
                                            Date.Parse(TXT_TO_DATE.Text), _
                                            pREMARKS, pSOURCEAC_ID, pDESAC_ID, Document, Voucher) Then
                        GenerateJV = True
                    End If
                End If
            End If

        Catch ex As Exception
            GenerateJV = False
            XtraMessageBox.Show("[GenerateJV]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Inserts one journaltrn master through the Insert_journaltrn stored procedure and returns its
    ''' id, or 0 on any failure. The voucher number is written back through the ByRef argument.
    ''' </summary>
    Private Function SaveJVMasterData( _
                                 ByRef voucher As Integer) As Integer
        SaveJVMasterData = 0

        Dim CMD_Insert As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim TRAN As MySqlTransaction = Nothing
        Try
            ' The master id is taken from TrnasID over the whole table, with no filter.
            SaveJVMasterData = Services.GetMaxNo("journaltrn", "TrnasID", "", CONN)
            ' The voucher number comes from VoucherNo limited to menu type 500 and this company,
            ' so it is numbered separately from other menus.
            voucher = Services.GetMaxNo("journaltrn", "VoucherNo", "mnuType=500 AND CompanyID=" & COMPANY_ID.ToString, CONN)
            CMD_Insert = CONN.CreateCommand
            ' The transaction wraps only this insert; the two GetMaxNo lookups above run outside
            ' it.
            TRAN = CONN.BeginTransaction

            CMD_Insert.CommandTimeout = CONN.ConnectionTimeout
            CMD_Insert.CommandType = CommandType.StoredProcedure
            CMD_Insert.CommandText = "Insert_journaltrn"
            CMD_Insert.Transaction = TRAN

            CMD_Insert.Parameters.AddWithValue("pTrnasID", SaveJVMasterData)
            CMD_Insert.Parameters.AddWithValue("pVoucherNo", voucher)
            CMD_Insert.Parameters.AddWithValue("pSlipNo", "-100")
            CMD_Insert.Parameters.AddWithValue("pmnuType", 500)
            CMD_Insert.Parameters.AddWithValue("pCompanyID", COMPANY_ID)
            ' The date is parsed under the current culture and sent as yyyy/MM/dd text; an
            ' unparsable date throws and is caught below.
            CMD_Insert.Parameters.AddWithValue("pTransDate", Date.Parse(TXT_TO_DATE.Text).ToString("yyyy/MM/dd"))
            CMD_Insert.Parameters.AddWithValue("pUserID", USER_ID)
            CMD_Insert.Parameters.AddWithValue("pslip", -100)
            CMD_Insert.Parameters.AddWithValue("pbillcheq", "FINAL")
            CMD_Insert.Parameters.AddWithValue("pAUTO_POST", "0")

            CMD_Insert.ExecuteNonQuery()
            TRAN.Commit()
        Catch ex As Exception
            SaveJVMasterData = 0
            ' TRAN is Nothing if BeginTransaction threw, so rollback is only tried on a
            ' transaction that exists.
            If TRAN IsNot Nothing Then TRAN.Rollback()
            XtraMessageBox.Show("[SaveJVMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(CMD_Insert) Then CMD_Insert.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Inserts the single journaltrn_trans line for a master through Insert_journaltrn_trans in its
    ''' own transaction, and returns True when it commits.
    ''' </summary>
    Private Function SaveJVTransactionData(ByVal MasterTransID As Integer, _
                                           ByVal VOUCHER As Integer, _
                                           ByVal remarks As String, _
                                           ByVal mainacid As Integer, _
                                           ByVal partyacid As Integer, _
                                           ByVal IsDEBIT As Boolean, _
                                           ByVal amount As Double) As Boolean
        SaveJVTransactionData = False
        Dim CMD_Insert As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim TRAN As MySqlTransaction = Nothing

        Try
            CMD_Insert = CONN.CreateCommand
            TRAN = CONN.BeginTransaction

            CMD_Insert.CommandTimeout = CONN.ConnectionTimeout
            CMD_Insert.CommandType = CommandType.StoredProcedure
            CMD_Insert.CommandText = "Insert_journaltrn_trans"
            CMD_Insert.Transaction = TRAN

            ' The line id is looked up at insert time from journaltrn_trans, separately from the
            ' master id.
            CMD_Insert.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("journaltrn_trans", "TrnasID", "", CONN))
            CMD_Insert.Parameters.AddWithValue("pMasterTransID", MasterTransID)
            ' Remarks are cut to their first 60 characters, then trimmed and upper-cased: "Auto
            ' P&L Finalization" is stored as "AUTO P&L FINALIZATION".
            CMD_Insert.Parameters.AddWithValue("pRemarks", Mid(remarks, 1, 60).Trim.ToUpper())
            CMD_Insert.Parameters.AddWithValue("pMainAcID", mainacid)
            CMD_Insert.Parameters.AddWithValue("pPartyAcID", partyacid)
            ' The debit flag is sent as the text "1" or "0", not as a Boolean.
            CMD_Insert.Parameters.AddWithValue("pDebit", IIf(IsDEBIT, "1", "0"))
            CMD_Insert.Parameters.AddWithValue("pAmount", amount)
            ' Each voucher has exactly one line, so the serial number is always 1.
            CMD_Insert.Parameters.AddWithValue("pSrNo", 1)

            ' The bill id column holds the voucher number passed in from GenerateJV.
            CMD_Insert.Parameters.AddWithValue("pbillid", VOUCHER)
            CMD_Insert.Parameters.AddWithValue("palcode", 0)
            CMD_Insert.Parameters.AddWithValue("palrate", 0)
            CMD_Insert.Parameters.AddWithValue("palonamount", 0)
            CMD_Insert.Parameters.AddWithValue("pbbalance", 0)
            CMD_Insert.Parameters.AddWithValue("pcrremark", "")

            CMD_Insert.ExecuteNonQuery()
            ' Set before Commit; if Commit throws, the catch sets the result back to False.
            SaveJVTransactionData = True
            TRAN.Commit()

        Catch ex As Exception
            SaveJVTransactionData = False
            If TRAN IsNot Nothing Then TRAN.Rollback()
            XtraMessageBox.Show("[SaveJVTransactionData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(CMD_Insert) Then CMD_Insert.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Hands the voucher to Services.SaveGARRETRATransaction with menu type 500 and the current
    ''' account year. transid is the journaltrn master id. A thrown exception is shown to the user
    ''' and returns False.
    ''' </summary>
    Private Function SaveSASJVTransaction(ByVal vhno As Integer, _
                                          ByVal IsSourceACDebit As Boolean, _
                                          ByVal Amount As Double, _
                                          ByVal TrDate As Date, _
                                          ByVal Remark As String, _
                                          ByVal sourceid As Integer, _
                                          ByVal descacid As Integer, _
                                          ByVal transid As Integer, _
                                          ByVal billid As Integer) As Boolean
        SaveSASJVTransaction = False
        Try
            ' The arguments are positional. GenerateJV passes the voucher number as both vhno and
            ' billid, and the master id as transid.
            SaveSASJVTransaction = _
                            Services.SaveGARRETRATransaction(vhno, billid, "", sourceid, descacid, COMPANY_ID,
                                                            500, TrDate, Amount, 0, "",
                                                            Date.Parse("26/05/1979"), 0, 0, 0, Remark, "1",
                                                            USER_ID, "", Date.Parse("26/05/1979"),
                                                            "", 0, 0, 0, 0, transid, AC_YEAR,
                                                            IsSourceACDebit,
                                                            CONN, 0, False,
                                                            0, False, 0, "", "BILL", "", "", "0",
                                                            Date.MinValue, False, 0)
        Catch ex As Exception
            SaveSASJVTransaction = False
            XtraMessageBox.Show("[SaveSASJVTransaction]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region 'FINALIZING FUNCTIONS

#Region "CONTROL8 EVENT HANDLERS"

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then calls RemoveData.
    ''' </summary>
    Private Sub btn_remove_Click(sender As System.Object, e As System.EventArgs) Handles BTN_REMOVE.Click
        If XtraMessageBox.Show("Are you sure you want to remove the finalization entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If RemoveData() Then
                ' On success the form goes back to its unfinalized state: finalize and stock entry
                ' are enabled, remove is disabled, and the saved closing stock is shown again.
                UpdateFinalizeStatus(False)
                BTN_FINAL.Enabled = True
                TXT_STOCK.Enabled = True
                BTN_REMOVE.Enabled = False
                TXT_STOCK.Text = GetSavedClosingStock().ToString("0.00")
                ' Print target is reset to the trading report, matching the tab-change handler's
                ' value 1.
                BTN_PRINT.Tag = 1
                IsAccountFinazlied()
                ' Reloads the grids so they reflect the deleted postings.
                BTN_LOAD.PerformClick()

            Else
                ' On failure remove stays enabled so the user can retry, and the first data tab is
                ' shown.
                BTN_FINAL.Enabled = False
                BTN_REMOVE.Enabled = True
                TABCTRL_DATA.SelectedTabPageIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serves both the trading and P&amp;L grids. A double-click on the particular1 or amount1
    ''' column opens the ledger of the debit party; any other column opens the credit party.
    ''' </summary>
    Private Sub flx_TRD_Click(sender As System.Object, e As System.EventArgs) Handles flx_TRD.DoubleClick, _
                                                                                        flx_PL.DoubleClick
        With DirectCast(sender, C1FlexGrid)
            Me.Cursor = Cursors.WaitCursor
            If (.Col = grdcols.particular1 Or .Col = grdcols.amount1) Then
                ' Only positive party ids open a ledger, so rows with -1, 200000000-style mapped
                ' ids below zero, or blank cells do nothing.
                If Val(.GetDataDisplay(.Row, grdcols.drpartyid)) > 0 Then
                    Dim dlg As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ' The ledger's first date argument is built as "01/04/" followed by the part
                    ' of AC_YEAR before its first hyphen, and the second is TXT_FOM_DT's text.
                    dlg.LoadMeNow(MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.drpartyid), "01/04/" & AC_YEAR.Split("-"c)(0), Me.TXT_FOM_DT.Text, False)
                End If
            Else
                If Val(.GetDataDisplay(.Row, grdcols.crpartyid)) > 0 Then
                    Dim dlg As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    dlg.LoadMeNow(MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.crpartyid), "01/04/" & AC_YEAR.Split("-"c)(0), Me.TXT_FOM_DT.Text, False)
                End If
            End If
            Me.Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Balance-sheet counterpart of the grid double-click handler, with the column mapping
    ''' reversed: particular1 or amount1 opens the credit party, any other column the debit party.
    ''' </summary>
    Private Sub flx_BS_DoubleClick(sender As System.Object, e As System.EventArgs) Handles flx_BS.DoubleClick
        With DirectCast(sender, C1FlexGrid)
            Me.Cursor = Cursors.WaitCursor
            If (.Col = grdcols.particular1 Or .Col = grdcols.amount1) Then
                If Val(.GetDataDisplay(.Row, grdcols.crpartyid)) > 0 Then
                    Dim dlg As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    ' The ledger receives TXT_FOM_DT and TXT_TO_DATE as its two dates, unlike the
                    ' trading and P&L handler.
                    dlg.LoadMeNow(MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.crpartyid), Me.TXT_FOM_DT.Text, Me.TXT_TO_DATE.Text, False)
                End If
            Else
                If Val(.GetDataDisplay(.Row, grdcols.drpartyid)) > 0 Then
                    Dim dlg As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
                    dlg.LoadMeNow(MdiParent, COMPANY_ID, AC_YEAR, USER_ID, .GetDataDisplay(.Row, grdcols.drpartyid), Me.TXT_FOM_DT.Text, Me.TXT_TO_DATE.Text, False)
                End If
            End If
            Me.Cursor = Cursors.Default
        End With
    End Sub

    Private Sub TAB_CTRL_DATA_SelectedPageChanged(sender As System.Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TABCTRL_DATA.SelectedPageChanged
        ' Page names are lower-cased before matching, so the case of the designer name does not
        ' matter.
        Select Case e.Page.Name.ToLower
            Case "tp_trading"
                AdjColWidths(flx_TRD)
                ' The number stored in BTN_PRINT.Tag selects which report GenerateReportData
                ' builds: 1 trading, 2 P&L, anything else balance sheet.
                BTN_PRINT.Tag = 1
                flx_TRD.Select()
                flx_TRD.Focus()
            Case "tp_pl"
                AdjColWidths(flx_PL)
                BTN_PRINT.Tag = 2
                flx_PL.Select()
                flx_PL.Focus()
            ' Any page other than trading or P&L is treated as the balance sheet.
            Case Else
                AdjColWidths(flx_BS)
                BTN_PRINT.Tag = 3
                flx_BS.Select()
                flx_BS.Focus()
        End Select
    End Sub

#End Region 'CONTROL8 EVENT HANDLERS

#Region "REPORT GENERATION"

    ''' <summary>
    ''' Builds a DataSet holding the header table and the selected report's two tables, then
    ''' previews it in the matching viewer and switches to that viewer's tab.
    ''' </summary>
    Private Function GenerateReportData() As Boolean
        GenerateReportData = False
        Dim dsReportsData As New DataSet("FINALREPORT")

        Dim dt_Hdr As New DataTable("HEADER")

        Dim dt_EXP As New DataTable("EXPENDITURE")
        Dim dt_INC As New DataTable("INCOME")

        ' The P&L tables reuse the names EXPENDITURE and INCOME. Only one pair is added per call,
        ' so the DataSet never holds two tables with the same name.
        Dim dt_PL_EXP As New DataTable("EXPENDITURE")
        Dim dt_PL_INC As New DataTable("INCOME")

        Dim dt_BS_LIA As New DataTable("LIABILITIES")
        Dim dt_BS_ASS As New DataTable("ASSETS")

        Dim progPanel As IOverlaySplashScreenHandle = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            progPanel = common.ShowProgressPanel(Me)

            ' GoTo 10 jumps past End Try to the label before End Function, leaving the result
            ' False. The Finally block still closes the progress panel and restores the cursor.
            If Not GenerateHeader(dt_Hdr) Then GoTo 10
            dsReportsData.Tables.Add(dt_Hdr)

            ' Tag is an Object set to 1, 2 or 3 by the tab handler or by btn_remove_Click.
            Select Case BTN_PRINT.Tag
                Case 1
                    If Not GenerateTrading(dt_EXP, dt_INC) Then GoTo 10
                    dsReportsData.Tables.Add(dt_EXP)
                    dsReportsData.Tables.Add(dt_INC)

                    _Printer = New Printer.Printer(Me.CONN, Enumerations.PRINTMODEL.TRADINGAC, 0, 0, COMPANY_ID)
                    _Printer.ReportLayoutComboboxEdit = CMB_TRD_LAYOUT
                    _Printer.ReportLayoutRepxFileName = CMB_TRD_LAYOUT.Text
                    _Printer.FinalReportPrint = True
                    _Printer.ReportParamDataSet = dsReportsData
                    ' A failed preview only skips the tab switch; the function still returns True.
                    If _Printer.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.PREVIEW, SASPRE_TRDAC, True, 1) Then
                        ' TABCTRL_MAIN pages 1, 2 and 3 hold the trading, P&L and balance-sheet
                        ' previews respectively.
                        Me.TABCTRL_MAIN.SelectedTabPageIndex = 1
                        Me.SASPRE_TRDAC.Focus()
                    End If
                Case 2
                    If Not GenerateProfitLoss(dt_PL_EXP, dt_PL_INC) Then GoTo 10
                    dsReportsData.Tables.Add(dt_PL_EXP)
                    dsReportsData.Tables.Add(dt_PL_INC)

                    _Printer = New Printer.Printer(Me.CONN, Enumerations.PRINTMODEL.PROFITLOSAC, 0, 0, COMPANY_ID)
                    _Printer.ReportLayoutComboboxEdit = CMB_PL_LAYOUT
                    _Printer.ReportLayoutRepxFileName = CMB_PL_LAYOUT.Text
                    _Printer.FinalReportPrint = True
                    _Printer.ReportParamDataSet = dsReportsData
                    If _Printer.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.PREVIEW, SASPRE_PLAC, True, 1) Then
                        Me.TABCTRL_MAIN.SelectedTabPageIndex = 2
                        Me.SASPRE_PLAC.Focus()
                    End If
                Case Else
                    If Not GenerateBalanceSheet(dt_BS_LIA, dt_BS_ASS) Then GoTo 10
                    dsReportsData.Tables.Add(dt_BS_LIA)
                    dsReportsData.Tables.Add(dt_BS_ASS)

                    _Printer = New Printer.Printer(Me.CONN, Enumerations.PRINTMODEL.BALANCE_SHEET, 0, 0, COMPANY_ID)
                    _Printer.ReportLayoutComboboxEdit = CMB_BS_LAYOUT
                    _Printer.ReportLayoutRepxFileName = CMB_BS_LAYOUT.Text
                    _Printer.FinalReportPrint = True
                    _Printer.ReportParamDataSet = dsReportsData
                    If _Printer.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.PREVIEW, SASPRE_BSHEET, True, 1) Then
                        Me.TABCTRL_MAIN.SelectedTabPageIndex = 3
                        Me.SASPRE_BSHEET.Focus()
                    End If
            End Select
            ' Reached after a preview attempt for whichever of the three reports was chosen.
            GenerateReportData = True
        Catch ex As Exception
            GenerateReportData = False
            XtraMessageBox.Show("[GenerateReportData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            common.CloseProgressPanel(progPanel)
            Me.Cursor = Cursors.Default
        End Try
10:
    End Function

#End Region 'REPORT GENERATION

End Class
