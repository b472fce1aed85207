' Builds and finalizes the trading, profit & loss and balance sheet grids for one company, and
' stores the account choices used to close the books. The load button saves the chosen accounts,
' then fills the three grids in order, passing the gross result from the trading pass into profit
' & loss and the net result on to the balance sheet. The finalize button saves again, validates,
' asks for confirmation and then runs the posting steps in a fixed order. The Write helpers fill
' single grid rows, and AddNewRow appends rows to a source table. The selected tab is recorded in
' BTN_PRINT.Tag, which decides which grid printing checks.
Imports DevExpress.XtraEditors

Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Closes the debit column with a TOTAL row: the absolute total goes in amount1, and a
    ''' horizontal border is drawn over the row above and this row in that column, so pRow must be
    ''' below at least one body row. The row is styled bold blue and tagged SUBTOTAL so it can be
    ''' told apart from BODY rows. Any grid error is reported in a message box rather than thrown.
    ''' </summary>
    Private Sub WriteDrSubTotal(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pDrTotalAmt As Double)
        Try
            With pFlx
                .Item(pRow, grdcols.particular1) = "TOTAL"
                .Item(pRow, grdcols.amount1) = Math.Abs(pDrTotalAmt).ToString(COMPANY_DESIMALS_FORMAT)
                .GetCellRange(pRow - 1, grdcols.amount1, pRow, grdcols.amount1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.ForeColor = Color.Blue
                .Item(pRow, grdcols.type) = "SUBTOTAL"
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[WriteDrSubTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Credit-side twin of WriteDrSubTotal, using particular2 and amount2. Because both sides write
    ''' the same type cell, a row holding both subtotals stays tagged SUBTOTAL.
    ''' </summary>
    Private Sub WriteCrSubTotal(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pCrTotalAmt As Double)
        Try
            With pFlx
                .Item(pRow, grdcols.particular2) = "TOTAL"
                .Item(pRow, grdcols.amount2) = Math.Abs(pCrTotalAmt).ToString(COMPANY_DESIMALS_FORMAT)
                .GetCellRange(pRow - 1, grdcols.amount2, pRow, grdcols.amount2).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.ForeColor = Color.Blue
                .Item(pRow, grdcols.type) = "SUBTOTAL"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[WriteCrSubTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the debit half of grid row pRow from a row carrying ACCOUNT, GRP_NAME, SCHD, BAL and
    ''' ID. For SCHD 5 and GRP_NAME "Sales", the header cell becomes "0005_Sales" and the schedule
    ''' cell becomes "0000005". The amount is shown without its sign, so a BAL of -1200.5 displays
    ''' as 1200.5 in the company format.
    ''' </summary>
    Private Sub WriteDrSide(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pRow As Integer, ByVal pdRow As DataRow, Optional IsBS As Boolean = False)
        Try
            With pFlx
                .Item(pRow, grdcols.particular1) = pdRow("ACCOUNT")
                .Item(pRow, grdcols.acgrp1) = pdRow("GRP_NAME")
                .Item(pRow, grdcols.acgrp1_header) = "000" & pdRow("SCHD") & "_" & pdRow("GRP_NAME")
                .Item(pRow, grdcols.schedule1) = pdRow("SCHD").ToString.PadLeft(7, "0")
                ' Both branches show the same amount. When IsBS is True, the ID is stored in the
                ' credit-party column instead of the debit-party one.
                If IsBS = False Then
                    .Item(pRow, grdcols.amount1) = Math.Abs(Val(pdRow("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.drpartyid) = Val(pdRow("ID"))
                Else
                    .Item(pRow, grdcols.amount1) = Math.Abs(Val(pdRow("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.crpartyid) = Val(pdRow("ID"))
                End If
                .Item(pRow, grdcols.type) = "BODY"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[WriteDrSide]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of WriteDrSide for the credit half (particular2, acgrp2, schedule2, amount2), with
    ''' the same header and padding rules and the same sign-stripping of BAL.
    ''' </summary>
    Private Sub WriteCrSide(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pRow As Integer, ByVal pdRow As DataRow, Optional IsBS As Boolean = False)
        Try
            With pFlx
                .Item(pRow, grdcols.particular2) = pdRow("ACCOUNT")
                .Item(pRow, grdcols.acgrp2) = pdRow("GRP_NAME")
                .Item(pRow, grdcols.acgrp2_header) = "000" & pdRow("SCHD") & "_" & pdRow("GRP_NAME")
                .Item(pRow, grdcols.schedule2) = pdRow("SCHD").ToString.PadLeft(7, "0")
                ' Here the party columns are reversed compared with WriteDrSide: the ID goes to
                ' crpartyid unless IsBS is True.
                If IsBS = False Then
                    .Item(pRow, grdcols.amount2) = Math.Abs(Val(pdRow("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.crpartyid) = Val(pdRow("ID"))
                Else
                    .Item(pRow, grdcols.amount2) = Math.Abs(Val(pdRow("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.drpartyid) = Val(pdRow("ID"))
                End If
                .Item(pRow, grdcols.type) = "BODY"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[WriteCrSide]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one row for a table that must already have the ID, ACCOUNT, DR_AMT, CR_AMT, BAL,
    ''' GRP_NAME, GRP_ID and SCHD columns. The debit and credit amounts are stored unsigned, while
    ''' BAL keeps its sign. Returns False after showing the error if any column or the insert fails.
    ''' </summary>
    Private Function AddNewRow(ByVal dTble As DataTable, ByVal pID As Integer, ByVal pACCOUNT As String, ByVal pDR_AMT As Double, ByVal pCR_AMT As Double, ByVal pBAL As Double, ByVal pGRP_NAME As String, ByVal pGRP_ID As Integer, ByVal pSchedule As String, Optional ByVal pInsert As Integer = -1) As Boolean
        Dim dR As DataRow
        AddNewRow = False
        Try
            dR = dTble.NewRow
            ' Gross loss and gross profit rows are matched without regard to case, and they are
            ' filled with the same values as ordinary rows.
            If pGRP_NAME.ToUpper = "GROSS LOSS" Or pGRP_NAME.ToUpper = "GROSS PROFIT" Then
                dR("ID") = pID
                dR("ACCOUNT") = pACCOUNT
                dR("DR_AMT") = Math.Abs(pDR_AMT)
                dR("CR_AMT") = Math.Abs(pCR_AMT)
                dR("BAL") = pBAL
                pGRP_NAME = pGRP_NAME
                dR("GRP_NAME") = pGRP_NAME
                dR("GRP_ID") = pGRP_ID
                dR("SCHD") = pSchedule
            Else
                dR("ID") = pID
                dR("ACCOUNT") = pACCOUNT
                dR("DR_AMT") = Math.Abs(pDR_AMT)
                dR("CR_AMT") = Math.Abs(pCR_AMT)
                dR("BAL") = pBAL
                dR("GRP_NAME") = pGRP_NAME
                dR("GRP_ID") = pGRP_ID
                dR("SCHD") = pSchedule
            End If
            ' A negative pInsert, which is the default, appends the row. Any other value places it
            ' at that index, shifting later rows down.
            If pInsert < 0 Then
                dTble.Rows.Add(dR)
            Else
                dTble.Rows.InsertAt(dR, pInsert)
            End If
            AddNewRow = True
        Catch ex As Exception
            AddNewRow = False
            XtraMessageBox.Show("[AddNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dR = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the three report passes in dependency order. The trading pass leaves the gross figure
    ''' in tmpGRS_AMT, which is rounded to the company format and fed to profit &amp; loss. NET_AMT
    ''' is then taken from GROSS_AMT and fed to the balance sheet.
    ''' </summary>
    Private Sub btn_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        Dim tmpGRS_AMT As Double = 0
        Dim PRG As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            PRG = common.ShowProgressPanel(Me)
            BTN_LOAD.Enabled = False
            ' Lets the progress panel and the disabled load button paint before the long-running
            ' work blocks the UI thread.
            Application.DoEvents()
            ' Saves the current account choices and stock first, so the passes below work from
            ' what is on screen.
            SaveFinalCodes()
            SetData(flx_TRD, tmpGRS_AMT)
            GROSS_AMT = tmpGRS_AMT.ToString(COMPANY_DESIMALS_FORMAT)
            SetData(flx_PL, GROSS_AMT)
            NET_AMT = GROSS_AMT.ToString(COMPANY_DESIMALS_FORMAT)
            ' Finalizing is allowed only when there is a non-zero net figure to post. The tag
            ' mirrors that state.
            If NET_AMT <> 0 Then
                BTN_FINAL.Enabled = True
                BTN_FINAL.Tag = 1
            Else
                BTN_FINAL.Enabled = False
                BTN_FINAL.Tag = 0
            End If
            ' Printing is enabled only when the balance sheet pass returns True.
            BTN_PRINT.Enabled = SetData(flx_BS, NET_AMT)
            ' The tag records which report the print button serves: 1 for trading, 2 for profit &
            ' loss, and 3 for the balance sheet or any later tab.
            Select Case TABCTRL_DATA.SelectedTabPageIndex
                Case 0
                    BTN_PRINT.Tag = 1
                    flx_TRD.Select()
                    flx_TRD.Focus()
                Case 1
                    BTN_PRINT.Tag = 2
                    flx_PL.Select()
                    flx_PL.Focus()
                Case Else
                    BTN_PRINT.Tag = 3
                    flx_BS.Select()
                    flx_BS.Focus()
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[Load]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on error, so the load button, the progress panel and the cursor
            ' are always restored.
            BTN_LOAD.Enabled = True
            common.CloseProgressPanel(PRG)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current account choices before finalizing. After a successful finalize, it
    ''' refreshes the finalized status, clears the stock box and points printing at the balance
    ''' sheet.
    ''' </summary>
    Private Sub btn_fn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_FINAL.Click
        SaveFinalCodes()
        If FinalizeAC() = True Then
            IsAccountFinazlied()
            TXT_STOCK.Text = "0.00"
            BTN_PRINT.Tag = 3
        End If
    End Sub
    ''' <summary>
    ''' Refuses to print a report whose grid has no rows yet. Tags 1 and 2 check trading and profit
    ''' &amp; loss, and any other tag checks the balance sheet.
    ''' </summary>
    Private Sub btn_print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_PRINT.Click

        Select Case BTN_PRINT.Tag
            Case 1
                If flx_TRD.Rows.Count <= 0 Then
                    XtraMessageBox.Show("Generate Trading Account by using F5 or click load button.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Case 2
                If flx_PL.Rows.Count <= 0 Then
                    XtraMessageBox.Show("Generate Profit & Loss Account by using F5 or click load button.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Case Else
                If flx_BS.Rows.Count <= 0 Then
                    XtraMessageBox.Show("Generate Balance Sheet by using F5 or click load button.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
        End Select
        ' The chosen layouts are stored as the company's defaults only after the report data has
        ' been generated successfully.
        If GenerateReportData() Then
            common.SetDefaultPrintFormat(31031, COMPANY_ID, CMB_TRD_LAYOUT.Text, CONN, "WIN", -1) '31031=Trading Account
            common.SetDefaultPrintFormat(31032, COMPANY_ID, CMB_PL_LAYOUT.Text, CONN, "WIN", -1) '31032=Profit And Loss Account
            common.SetDefaultPrintFormat(31033, COMPANY_ID, CMB_BS_LAYOUT.Text, CONN, "WIN", -1) '31033=Balance Sheet
        End If

    End Sub
    ''' <summary>
    ''' Reads the company's single final row and resolves its four stored account IDs to names
    ''' through separate joins on accountmaster. Each name goes into a text box's Text and each ID
    ''' into its Tag.
    ''' </summary>
    Private Sub LoadFinalCodes()
        Dim mQry As String = ""
        Dim mTbl As New DataTable
        Try
            ' Left joins keep the row even when an ID has no matching account. ifnull then yields
            ' a single space and ID 0, and ValidateAC trims the text, so such an account counts as
            ' not specified.
            mQry = "select ifnull(cl_ac.acname,space(1)) as cl_ac,ifnull(cl_ac.trnasid,0) as cl_ac_id, " & _
                            "ifnull(tr_msfg_ac.acname,space(1)) as tr_mfg_ac,ifnull(tr_msfg_ac.trnasid,0) as tr_mfg_ac_id, " & _
                            "ifnull(cap_ac.acname,space(1)) as cap_ac,ifnull(cap_ac.trnasid,0) as cap_ac_id, " & _
                            "ifnull(pl_ac.acname,space(1)) as pl_ac,ifnull(pl_ac.trnasid,0) as pl_ac_id from final " & _
                            "left outer join `accountmaster` cl_ac on (`final`.cl_acid = cl_ac.trnasid) " & _
                            "left outer join `accountmaster` tr_msfg_ac on (`final`.tm_acid = tr_msfg_ac.trnasid) " & _
                            "left outer join `accountmaster` cap_ac on (`final`.cap_acid = cap_ac.trnasid) " & _
                            "left outer join `accountmaster` pl_ac on (`final`.pl_acid = pl_ac.trnasid) where(final.co_id = " & COMPANY_ID.ToString & ");"
            mTbl = common.GetData(mQry, CONN, False)
            ' The flag is raised only while the boxes are filled and is lowered in Finally, even
            ' if the fill fails.
            LOADING_AC_NAMES = True
            ' Only the first row is used. With no saved row, every box is cleared and its Tag is
            ' set to 0.
            If mTbl.Rows.Count > 0 Then
                TXT_STK_AC.Text = mTbl.Rows(0).Item("cl_ac")
                TXT_STK_AC.Tag = mTbl.Rows(0).Item("cl_ac_id")
                TXT_TRD_AC.Text = mTbl.Rows(0).Item("tr_mfg_ac")
                TXT_TRD_AC.Tag = mTbl.Rows(0).Item("tr_mfg_ac_id")
                TXT_CAP_AC.Text = mTbl.Rows(0).Item("cap_ac")
                TXT_CAP_AC.Tag = mTbl.Rows(0).Item("cap_ac_id")
                TXT_PL_AC.Text = mTbl.Rows(0).Item("pl_ac")
                TXT_PL_AC.Tag = mTbl.Rows(0).Item("pl_ac_id")
            Else
                TXT_STK_AC.Text = ""
                TXT_STK_AC.Tag = 0
                TXT_TRD_AC.Text = ""
                TXT_TRD_AC.Tag = 0
                TXT_CAP_AC.Text = ""
                TXT_CAP_AC.Tag = 0
                TXT_PL_AC.Text = ""
                TXT_PL_AC.Tag = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadFinalCodes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            LOADING_AC_NAMES = False
            If Not IsNothing(mTbl) Then mTbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps exactly one final row per company by deleting the old row and then inserting the
    ''' current values. If the delete fails, nothing is inserted and the function returns False.
    ''' </summary>
    Private Function SaveFinalCodes() As Boolean
        Dim mQry As String = ""
        SaveFinalCodes = False
        mQry = "delete from final where (co_id=" & COMPANY_ID.ToString & ");"
        Try
            If common.ExecuteQry(mQry, CONN) = False Then Exit Function
            ' Thousands separators are removed before Val reads the stock text, so "1,250.50" is
            ' saved as 1250.5.
            mQry = "insert into final (co_id,cl_acid,tm_acid,cap_acid,pl_acid,stock) values " & _
                    "(" & COMPANY_ID.ToString & "," & Val(TXT_STK_AC.Tag).ToString & "," & Val(TXT_TRD_AC.Tag).ToString & "," & Val(TXT_CAP_AC.Tag).ToString & "," & Val(TXT_PL_AC.Tag).ToString & "," & Val(TXT_STOCK.Text.Replace(",", "")).ToString & "); commit;"
            SaveFinalCodes = common.ExecuteQry(mQry, CONN)
        Catch ex As Exception
            SaveFinalCodes = False
            XtraMessageBox.Show("[SaveFinalCodes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the closing sequence in order: validate, confirm (defaulting to No), clear the old
    ''' data, post trading, then post profit &amp; loss. The first three steps stop the sequence
    ''' when they return False. The closing stock is saved and the company is marked finalized only
    ''' after all three succeed.
    ''' </summary>
    Private Function FinalizeAC() As Boolean
        FinalizeAC = False
        Dim PRG As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing

        Try
            If ValidateAC() = False Then Exit Function
            If XtraMessageBox.Show("Are you sure you want to finalize the accounts of this company?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Function
            End If
            PRG = common.ShowProgressPanel(Me)
            ' Previously posted data is removed before any new postings, so finalizing again does
            ' not post the same figures twice.
            If RemoveData() = False Then Exit Function
            If FinalizeTrading() = False Then Exit Function
            If FinalizeProfitLoss() = False Then Exit Function
            SaveClosingStock()
            UpdateFinalizeStatus(True)
            FinalizeAC = True
        Catch ex As Exception
            FinalizeAC = False
            XtraMessageBox.Show("[FinalizeAC]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            common.CloseProgressPanel(PRG)
        End Try
    End Function
    ''' <summary>
    ''' Checks the account choices in a fixed order (stock, capital, trading, profit &amp; loss) and
    ''' focuses the first box that fails. Each required box must have non-blank text and a non-zero
    ''' ID in its Tag.
    ''' </summary>
    Private Function ValidateAC() As Boolean
        ValidateAC = False
        Try
            ' A closing stock account is needed only when some stock is entered. Val reads
            ' "1,250.50" as 1, which is still non-zero, so the check still applies.
            If Val(TXT_STOCK.Text) <> 0 Then
                If Val(TXT_STK_AC.Tag) = 0 Then
                    XtraMessageBox.Show("Invalid Closing Stock Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    TXT_STK_AC.Focus()
                    Exit Function
                End If
            End If
            If TXT_CAP_AC.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Capital Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_CAP_AC.Focus()
                Exit Function
            End If
            If Val(TXT_CAP_AC.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Capital/Profit & Loss Adjustment Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_CAP_AC.Focus()
                Exit Function
            End If

            If TXT_TRD_AC.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Trading & Manufacturing Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_TRD_AC.Focus()
                Exit Function
            End If

            If Val(TXT_TRD_AC.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Trading & Manufacturing Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_TRD_AC.Focus()
                Exit Function
            End If

            If TXT_PL_AC.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Profit & Loss Account should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_PL_AC.Focus()
                Exit Function
            End If

            If Val(TXT_PL_AC.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Profit & Loss Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_PL_AC.Focus()
                Exit Function
            End If
            ' The to-date is checked last, and the result also turns the finalize button on or
            ' off.
            If validator.ValidateTrasactionDate(TXT_TO_DATE.Text, COMPANY_ID, CONN, 0, True, False, True) = True Then
                ValidateAC = True
                BTN_FINAL.Enabled = True
            Else
                TXT_TO_DATE.Focus()
                BTN_FINAL.Enabled = False
            End If
        Catch ex As Exception
            ValidateAC = False
            XtraMessageBox.Show("[ValidateAC]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
