' Builds the trading account, profit and loss account and balance sheet grids for the current
' company, prints them, and posts the closing journal entries that finalize the accounts. btn_load
' fills the three grids in a chain where each stage's result feeds the next, then sets the
' companymaster closed flag from Services.IsFinalized. Finalizing runs ValidateAC, a confirmation
' prompt, RemoveData, FinalizeTrading, FinalizeProfitLoss and SaveClosingStock in that order, and
' each step runs only if the one before succeeded. btn_print.Tag is shared by the tab, load,
' finalize and print handlers: 1, 2 or 3 selects which grid is printed.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fits the selected tab's grid to its page and sets the print button to that grid. The grid is
    ''' hidden while it is moved, resized and has its columns adjusted, then shown again. For a page
    ''' 800 wide, Width becomes 800 - 1 - 2 = 797. Index 2 and any higher index fall to the balance
    ''' sheet branch.
    ''' </summary>
    Private Sub tc_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tc.SelectedTabChanged
        Select Case e.Tab.Index
            Case 0
                flx_TRD.Visible = False
                flx_TRD.Left = 1
                flx_TRD.Top = 1
                flx_TRD.Width = tp_trading.Width - flx_TRD.Left - 2
                flx_TRD.Height = tp_trading.Height - 2
                AdjColWidths(flx_TRD)
                btn_print.Text = "&Print Trading Account [Ctrl+P]"
                btn_print.Tag = 1
                flx_TRD.Visible = True
            Case 1
                flx_PL.Visible = False
                flx_PL.Left = 1
                flx_PL.Top = 1
                flx_PL.Width = tp_pl.Width - flx_PL.Left - 2
                flx_PL.Height = tp_pl.Height - 2
                AdjColWidths(flx_PL)
                btn_print.Text = "&Print Profit and Loss Account [Ctrl+P]"
                btn_print.Tag = 2
                flx_PL.Visible = True
            Case Else
                flx_BS.Visible = False
                flx_BS.Left = 1
                flx_BS.Top = 1
                flx_BS.Width = tp_bs.Width - flx_BS.Left - 2
                flx_BS.Height = tp_bs.Height - 2
                AdjColWidths(flx_BS)
                btn_print.Text = "&Print Balance Sheet [Ctrl+P]"
                btn_print.Tag = 3
                flx_BS.Visible = True
        End Select


    End Sub

    ''' <summary>
    ''' Loads all three grids and then syncs the company's closed flag with its finalized state.
    ''' </summary>
    Private Sub btn_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load.Click
        Dim AMOUNT As Double
        Try
            Me.Cursor = Cursors.WaitCursor
            lbl_errmsg.Visible = False
            ' The tab control and load button stay disabled while loading, and the Finally block
            ' turns them back on even if an exception is raised.
            tc.Enabled = False
            btn_load.Enabled = False
            ShowProcess(True, "Preparing...")
            ' The print button stays hidden unless all three SetData calls return True, and the
            ' chain stops at the first one that returns False. Its tag is reset to 1 here and
            ' corrected by the Select Case after the closed-flag update.
            btn_print.Visible = False
            btn_print.Text = "&Print Trading Account [Ctrl+P]"
            btn_print.Tag = 1
            ' Each grid is loaded from the previous stage's figure: the trading result is
            ' formatted into GROSS_AMT for the P&L grid, and that result becomes NET_AMT for the
            ' balance sheet grid.
            If SetData(Me.flx_TRD, AMOUNT) Then
                GROSS_AMT = AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
                If SetData(Me.flx_PL, GROSS_AMT) Then
                    NET_AMT = GROSS_AMT.ToString(COMPANY_DESIMALS_FORMAT)
                    If SetData(Me.flx_BS, NET_AMT) Then
                        btn_print.Visible = True
                    End If
                End If
            End If
            ' A finalized company gets closed='1', finalizing is disabled, and the view jumps to
            ' the balance sheet tab (index 2). Otherwise closed is set to '0', the current tab is
            ' kept, and finalizing is enabled.
            If Services.IsFinalized(COMPANY_ID, CONN) Then

                Dim SQL_QUERY As String = "update companymaster set closed='1' where " & _
                            "(trnasid=" & COMPANY_ID & "); commit;"

                Services.ExecuteQuery(SQL_QUERY, True, CONN)
                btn_final.Enabled = False
                tc.SelectedTab = tc.Tabs(2)
                tc.Select()

            Else

                Dim SQL_QUERY As String = "update companymaster set closed='0' where " & _
                "(trnasid=" & COMPANY_ID & "); commit;"
                Services.ExecuteQuery(SQL_QUERY, True, CONN)
                tc.SelectedTab = tc.Tabs(tc.SelectedTab.Index)
                tc.Select()
                btn_final.Enabled = True
            End If
            ' Syncs the print caption and tag with whichever tab ended up selected, because the
            ' lines above always reset them to the trading account.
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
        Catch ex As Exception
            ' Any error from loading or the closed-flag update is shown here, and the Finally
            ' block still restores the controls and cursor.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Load F5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tc.Enabled = True
            btn_load.Enabled = True
            ShowProcess(False, "")

            Me.Cursor = Cursors.Default

        End Try
    End Sub
    ''' <summary>
    ''' After a successful finalize, the remove button is enabled only if the company now reads as
    ''' finalized. The trading and P&amp;L tabs are hidden so only the balance sheet stays, and
    ''' PerformClick reruns the load handler to refresh the grids and the closed flag.
    ''' </summary>
    Private Sub btn_fn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_final.Click
        If FinalizeAC() Then
            btn_remove.Enabled = Services.IsFinalized(COMPANY_ID, CONN)
            tc.Tabs(0).Visible = False
            tc.Tabs(1).Visible = False
            btn_print.Text = "&Print Balance Sheet [Ctrl+P]"
            btn_print.Tag = 3

            btn_load.PerformClick()
        End If
    End Sub
    Private Sub btn_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_print.Click
        ' Val of the tag picks the grid. A tag outside 1 to 3 prints nothing.
        Select Case Val(btn_print.Tag)
            Case 1
                Me.flx_TRD.PrintGrid("TRADING", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPrintDialog)
            Case 2
                Me.flx_PL.PrintGrid("PLACCOUNT", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPrintDialog)
            Case 3
                Me.flx_BS.PrintGrid("BSHEET", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPrintDialog)
        End Select
    End Sub
    ''' <summary>
    ''' Reads the company's four account mappings (closing stock, trading and manufacturing,
    ''' capital, profit and loss) from the final table, using only the first row. The LEFT JOINs
    ''' with IFNULL turn a missing account into the name " " with id 0. That name trims to empty, so
    ''' ValidateAC reports "should be specified" rather than "Invalid".
    ''' </summary>
    Private Sub LoadFinalCodes()
        Dim sql_query As String = ""
        Dim DT As System.Data.DataTable = New System.Data.DataTable
        Try
            sql_query = "SELECT " & _
                                "IFNULL(CL_AC.AcName,SPACE(1)) AS CL_AC,IFNULL(CL_AC.TrnasID,0) AS CL_AC_ID, " & _
                                "IFNULL(TR_MSFG_AC.AcName,SPACE(1)) AS TR_MFG_AC,IFNULL(TR_MSFG_AC.TrnasID,0) AS TR_MFG_AC_ID, " & _
                                "IFNULL(CAP_AC.AcName,SPACE(1)) AS CAP_AC,IFNULL(CAP_AC.TrnasID,0) AS CAP_AC_ID, " & _
                                "IFNULL(PL_AC.AcName,SPACE(1)) AS PL_AC,IFNULL(PL_AC.TrnasID,0) AS PL_AC_ID " & _
                                "FROM " & _
                                "final " & _
                                "LEFT OUTER JOIN `accountmaster` CL_AC ON (`final`.cl_acid = CL_AC.TrnasID) " & _
                                "LEFT OUTER JOIN `accountmaster` TR_MSFG_AC ON (`final`.tm_acid = TR_MSFG_AC.TrnasID) " & _
                                "LEFT OUTER JOIN `accountmaster` CAP_AC ON (`final`.cap_acid = CAP_AC.TrnasID) " & _
                                "LEFT OUTER JOIN `accountmaster` PL_AC ON (`final`.pl_acid = PL_AC.TrnasID) " & _
                                "WHERE(final.co_id = " & COMPANY_ID.ToString & ");"
            DT = Services.ExecuteQuery(sql_query, CONN).Tables(0)

            ' LOADING_AC_NAMES stays True while the text boxes and tags are assigned, and the
            ' Finally block clears it even if the query fails.
            LOADING_AC_NAMES = True

            If DT.Rows.Count > 0 Then
                txt_ac_stk.Text = DT.Rows(0).Item("CL_AC")
                txt_ac_stk.Tag = DT.Rows(0).Item("CL_AC_ID")

                txt_ac_trmfg.Text = DT.Rows(0).Item("TR_MFG_AC")
                txt_ac_trmfg.Tag = DT.Rows(0).Item("TR_MFG_AC_ID")

                txt_ac_cap.Text = DT.Rows(0).Item("CAP_AC")
                txt_ac_cap.Tag = DT.Rows(0).Item("CAP_AC_ID")

                txt_ac_plac.Text = DT.Rows(0).Item("PL_AC")
                txt_ac_plac.Tag = DT.Rows(0).Item("PL_AC_ID")
            Else

                ' When the company has no row in final, all four boxes are blanked and their ids
                ' set to 0, so ValidateAC will reject them.
                txt_ac_stk.Text = ""
                txt_ac_stk.Tag = 0

                txt_ac_trmfg.Text = ""
                txt_ac_trmfg.Tag = 0

                txt_ac_cap.Text = ""
                txt_ac_cap.Tag = 0

                txt_ac_plac.Text = ""
                txt_ac_plac.Tag = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - FinalizeAC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            LOADING_AC_NAMES = False
            DT.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Runs the finalize steps in order and returns True only when every step succeeds. The prompt
    ''' defaults to No (Button2). RemoveData deletes the journal rows of menu type 500 before the
    ''' trading and P&amp;L postings are generated. FINALIZED is set once SaveClosingStock returns.
    ''' </summary>
    Private Function FinalizeAC() As Boolean
        Dim FINALIZED As Boolean = False
        Dim trn_dt As System.Data.DataTable = New System.Data.DataTable
        Dim NET_PROFIT As Double

        Try

            If ValidateAC() Then
                If MessageBox.Show("Are you sure you want to finalize the accounts of this company?", _
                My.Application.Info.Title & " - Confirm Finalize", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If RemoveData() Then

                        If Me.FinalizeTrading() Then

                            If FinalizeProfitLoss(NET_PROFIT) Then

                                SaveClosingStock()
                                FINALIZED = True
                            End If
                        End If
                    End If
                End If


            End If
        Catch ex As Exception
            ' An exception from any step leaves the result False. Postings already made before the
            ' failure are not undone here.
            FINALIZED = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - FinalizeAC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            trn_dt.Dispose()
        End Try
        Return FINALIZED
    End Function
    ''' <summary>
    ''' Checks the four accounts in a fixed order: closing stock, capital, trading, then P&amp;L.
    ''' Each needs non-blank text and a nonzero id in its Tag. The first failure shows a message,
    ''' focuses that box and returns False. Only when all four pass is the date in TXT_FOM_DT
    ''' checked, and that result also enables or disables btn_final.
    ''' </summary>
    Private Function ValidateAC() As Boolean
        Dim validate As Boolean = False

        Try
            If txt_ac_stk.Text.Trim.Length = 0 Then
                MessageBox.Show("Closing Stock Account should be specified.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_stk.Focus()
            ElseIf Val(txt_ac_stk.Tag) = 0 Then
                MessageBox.Show("Invalid Closing Stock Account.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_stk.Focus()
            ElseIf txt_ac_cap.Text.Trim.Length = 0 Then
                MessageBox.Show("Capital Account should be specified.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_cap.Focus()
            ElseIf Val(txt_ac_cap.Tag) = 0 Then
                MessageBox.Show("Invalid Capital Account.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_cap.Focus()
            ElseIf txt_ac_trmfg.Text.Trim.Length = 0 Then
                MessageBox.Show("Trading and Manufacturing Account should be specified.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_trmfg.Focus()
            ElseIf Val(txt_ac_trmfg.Tag) = 0 Then
                MessageBox.Show("Invalid Trading and Manufacturing Account.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_trmfg.Focus()
            ElseIf txt_ac_plac.Text.Trim.Length = 0 Then
                MessageBox.Show("Profit and Loss Account should be specified.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_plac.Focus()
            ElseIf Val(txt_ac_plac.Tag) = 0 Then
                MessageBox.Show("Invalid Profit and Loss Account.", My.Application.Info.Title & " - Finalize", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_ac_plac.Focus()
            Else
                If validator.ValidateTrasactionDate(TXT_FOM_DT.Text, COMPANY_ID, CONN, 0, True, False, True) Then
                    validate = True
                    btn_final.Enabled = True
                Else
                    TXT_FOM_DT.Focus()
                    btn_final.Enabled = False
                End If
            End If
        Catch ex As Exception
            validate = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - ValidateAC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return validate

    End Function


    ''' <summary>
    ''' Posts one journal voucher for each filled party cell of the trading grid, with the trading
    ''' account as the other side. The credit pass reads crpartyid and amount2 and passes True. The
    ''' debit pass reads drpartyid and amount1 and passes False. Party id -1 maps to the closing
    ''' stock account, 200000000 maps to the P&amp;L account, and any other value is used directly
    ''' as the account id.
    ''' </summary>
    Private Function FinalizeTrading() As Boolean
        Dim DONE As Boolean = False

        Dim STOCK_AC_ID As Integer = Val(txt_ac_stk.Tag)
        Dim TRADING_AC_ID As Integer = Val(txt_ac_trmfg.Tag)
        Dim PL_AC_ID As Integer = Val(txt_ac_plac.Tag)
        Try
            ShowProcess(True, "Preparing..")
            pbar.Value = 0
            ' The progress bar counts data rows only. For example, 11 rows with 1 fixed row gives
            ' Maximum 10, and each pass steps it 10 times after resetting to 0.
            pbar.Maximum = flx_TRD.Rows.Count - flx_TRD.Rows.Fixed
            With flx_TRD
                For I As Integer = .Rows.Fixed To .Rows.Count - 1
                    ' Rows whose party cell is blank are skipped for posting but still advance the
                    ' progress bar.
                    If .GetDataDisplay(I, grdcols.crpartyid).Trim.Length <> 0 Then

                        Select Case Val(.GetDataDisplay(I, grdcols.crpartyid))
                            Case -1 'Stock
                                ' A failed voucher ends the method at once with False. The Finally
                                ' block still hides the progress display.
                                If Not GenerateJV(STOCK_AC_ID, TRADING_AC_ID, True, Val(.GetDataDisplay(I, grdcols.amount2)), "Auto TR Finalization") Then Return False

                            Case 200000000 'Profit and Loss
                                If Not GenerateJV(PL_AC_ID, TRADING_AC_ID, True, Val(.GetDataDisplay(I, grdcols.amount2)), "Auto TR Finalization") Then Return False
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(I, grdcols.crpartyid)), TRADING_AC_ID, True, Val(.GetDataDisplay(I, grdcols.amount2)), "Auto TR Finalization") Then Return False
                        End Select
                    End If
                    pbar.Value += 1
                    lbl_pro_msg.Text = "Trading Credit Side.."
                    ' DoEvents lets the progress bar and label repaint during the long loop.
                    System.Windows.Forms.Application.DoEvents()
                Next
                pbar.Value = 0
                For I As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(I, grdcols.drpartyid).Trim.Length <> 0 Then
                        Select Case Val(.GetDataDisplay(I, grdcols.drpartyid))
                            Case -1 'Stock
                                If Not GenerateJV(STOCK_AC_ID, TRADING_AC_ID, False, Val(.GetDataDisplay(I, grdcols.amount1)), "Auto TR Finalization") Then Return False
                            Case 200000000 'Profit and Loss
                                If Not GenerateJV(PL_AC_ID, TRADING_AC_ID, False, Val(.GetDataDisplay(I, grdcols.amount1)), "Auto TR Finalization") Then Return False
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(I, grdcols.drpartyid)), TRADING_AC_ID, False, Val(.GetDataDisplay(I, grdcols.amount1)), "Auto TR Finalization") Then Return False
                        End Select
                    End If
                    pbar.Value += 1
                    lbl_pro_msg.Text = "Trading Debit Side.."
                    System.Windows.Forms.Application.DoEvents()
                Next
            End With
            DONE = True
        Catch ex As Exception
            DONE = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - FinalizeTrading", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ShowProcess(False, "")

        End Try
        Return DONE
    End Function

    ''' <summary>
    ''' Same two-pass layout as FinalizeTrading but over the P&amp;L grid, with the P&amp;L account
    ''' as the other side. Here 200000000 maps to the capital account and any negative party id is
    ''' skipped. NetProfit is overwritten with amount2 from every row that has a party id in either
    ''' pass, so it ends with that value from the last such row.
    ''' </summary>
    Private Function FinalizeProfitLoss(ByRef NetProfit As Double) As Boolean
        Dim DONE As Boolean = False

        Dim CAP_AC_ID As Integer = Val(txt_ac_cap.Tag)
        Dim PL_AC_ID As Integer = Val(txt_ac_plac.Tag)

        Try
            ShowProcess(True, "Preparing..")
            pbar.Value = 0
            pbar.Maximum = flx_PL.Rows.Count - flx_PL.Rows.Fixed
            With flx_PL
                For I As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(I, grdcols.crpartyid).Trim.Length <> 0 Then
                        NetProfit = Val(.GetDataDisplay(I, grdcols.amount2))
                        Select Case Val(.GetDataDisplay(I, grdcols.crpartyid))
                            ' This empty case comes before the others, so a negative id such as -1
                            ' posts nothing instead of falling to Case Else.
                            Case Is < 0
                            Case 200000000 'Profit and Loss
                                If Not GenerateJV(CAP_AC_ID, PL_AC_ID, True, Val(.GetDataDisplay(I, grdcols.amount2)), "Auto PL Finalization") Then Return False
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(I, grdcols.crpartyid)), PL_AC_ID, True, Val(.GetDataDisplay(I, grdcols.amount2)), "Auto PL Finalization") Then Return False
                        End Select
                    End If
                    pbar.Value += 1
                    lbl_pro_msg.Text = "Profit and Loss Credit Side.."
                    System.Windows.Forms.Application.DoEvents()
                Next
                pbar.Value = 0
                ' The debit pass posts amount1, while NetProfit still takes amount2 from the same
                ' row.
                For I As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .GetDataDisplay(I, grdcols.drpartyid).Trim.Length <> 0 Then
                        NetProfit = Val(.GetDataDisplay(I, grdcols.amount2))
                        Select Case Val(.GetDataDisplay(I, grdcols.drpartyid))
                            Case Is < 0
                            Case 200000000 'Profit and Loss
                                If Not GenerateJV(CAP_AC_ID, PL_AC_ID, False, Val(.GetDataDisplay(I, grdcols.amount1)), "Auto PL Finalization") Then Return False
                            Case Else
                                If Not GenerateJV(Val(.GetDataDisplay(I, grdcols.drpartyid)), PL_AC_ID, False, Val(.GetDataDisplay(I, grdcols.amount1)), "Auto PL Finalization") Then Return False
                        End Select
                    End If
                    pbar.Value += 1
                    lbl_pro_msg.Text = "Profit and Loss Debit Side.."
                    System.Windows.Forms.Application.DoEvents()
                Next

            End With

            DONE = True
        Catch ex As Exception
            DONE = False
            ' Errors are reported under this method's title, and the caller then stops before
            ' SaveClosingStock.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - FinalizeProfitLoss", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ShowProcess(False, "")
        End Try
        Return DONE
    End Function
    ''' <summary>
    ''' Finds the journaltrn rows with mnutype 500 for this company. For each one it deletes the
    ''' master, then its journaltrn_trans lines, then the garretra rows with menutype 500. Each
    ''' delete runs only if the one before it succeeded. done is True only when every row completes
    ''' all three, the first row that fails stops the loop, and done is True when there is nothing
    ''' to remove.
    ''' </summary>
    Private Function RemoveData() As Boolean
        ' done starts False but becomes True when no rows are found, so an empty result does not
        ' block finalizing.
        Dim done As Boolean = False
        Dim dt As DataTable = New DataTable
        Dim SQL_QUERY As String = "select * from journaltrn where (mnutype=500) and (companyid=" & COMPANY_ID.ToString & ");"
        Try
            ShowProcess(True, "Preparing to remove..")
            System.Windows.Forms.Application.DoEvents()
            ' The rows are loaded through a MySqlDataAdapter on CONN, and the Using block disposes
            ' the adapter once dt is filled.
            Using DA As MySqlDataAdapter = New MySqlDataAdapter(SQL_QUERY, CONN)
                DA.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                ' The progress bar starts full and counts down by one for each removed row.
                pbar.Maximum = dt.Rows.Count
                pbar.Value = dt.Rows.Count

                For Each DR As System.Data.DataRow In dt.Rows
                    ' done is reset for each row, so after the loop it reflects only the last row
                    ' processed.
                    done = False
                    SQL_QUERY = "delete from journaltrn where trnasid=" & DR.Item("trnasid").ToString & "; commit;"
                    If Services.ExecuteQuery(SQL_QUERY, True, CONN) Then
                        SQL_QUERY = "delete from journaltrn_trans where mastertransid=" & DR.Item("trnasid").ToString & "; commit;"
                        If Services.ExecuteQuery(SQL_QUERY, True, CONN) Then
                            ' This delete filters only on menu type and company, not on the
                            ' current row's id. It therefore runs again with the same filter for
                            ' every row.
                            SQL_QUERY = "delete from garretra where (menutype=500) and (companyid=" & COMPANY_ID.ToString & "); commit;"
                            If Services.ExecuteQuery(SQL_QUERY, True, CONN) Then
                                done = True
                            End If
                        End If
                    End If
                    pbar.Value -= 1
                    lbl_pro_msg.Text = "Removing..."
                    System.Windows.Forms.Application.DoEvents()
                    ' The row's progress step and repaint happen before the check, so the bar has
                    ' moved even for the row that failed.
                    If Not done Then Exit For
                Next

            Else
                done = True
            End If
        Catch ex As Exception
            done = False
            ' On an exception the failure is shown and done is False, so FinalizeAC posts nothing.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - RemoveData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            dt.Dispose()
        End Try
        Return done
    End Function

End Class
