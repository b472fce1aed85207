' Turns the three statement grids on this form (flx_TRD, flx_PL, flx_BS) into DataTables for
' reporting. These are a one-row HEADER table and a debit and a credit table for each statement,
' all read from the grid cells' display text. It also totals figures from garretra for the
' net-sales text boxes, keeps a closing-stock value in the final table, and sets the closed flag
' on companymaster. The Generate methods only reflect what the grids show, so the grids must be
' filled before they are called. Three check boxes act as a one-of-three selector for the data tab
' pages, and the back buttons return the main tab control to page 0. Each routine catches its own
' exceptions, shows them in a message box tagged with its name, and returns False or 0.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator
Imports GARRETRA.AccountingPeriod
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.ControlChars
Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the caller's HeaderTable, passed ByRef, with the company master row plus six title or
    ''' period columns and six total columns. Titles come from grid row 0, column 0, and periods
    ''' from row 1, column 0. Row 0 is written directly, so an empty company master result throws
    ''' and ends in the Catch, which returns False.
    ''' </summary>
    Private Function GenerateHeader(ByRef HeaderTable As DataTable) As Boolean
        GenerateHeader = False
        Try
            HeaderTable = common.GetCompanyMasterData(COMPANY_ID, CONN)
            HeaderTable.Columns.Add("TR_TITLE", GetType(String))
            HeaderTable.Columns.Add("TR_PERIOD", GetType(String))
            HeaderTable.Columns.Add("PL_TITLE", GetType(String))
            HeaderTable.Columns.Add("PL_PERIOD", GetType(String))
            HeaderTable.Columns.Add("BS_TITLE", GetType(String))
            HeaderTable.Columns.Add("BS_PERIOD", GetType(String))


            ' Each grid total below is written only when that grid has a GRNDTOTAL row, so a grid
            ' without one leaves its two totals unset by this method.
            HeaderTable.Columns.Add("TR_DR_TOTAL", GetType(Double)).DefaultValue = 0
            HeaderTable.Columns.Add("TR_CR_TOTAL", GetType(Double)).DefaultValue = 0
            HeaderTable.Columns.Add("PL_DR_TOTAL", GetType(Double)).DefaultValue = 0
            HeaderTable.Columns.Add("PL_CR_TOTAL", GetType(Double)).DefaultValue = 0
            HeaderTable.Columns.Add("BS_DR_TOTAL", GetType(Double)).DefaultValue = 0
            HeaderTable.Columns.Add("BS_CR_TOTAL", GetType(Double)).DefaultValue = 0

            ' The balance sheet title and period are always copied, while the trading and
            ' profit-and-loss values are copied only for a company that Services.IsFinalized
            ' reports as not finalized.
            HeaderTable.Rows(0)("BS_TITLE") = flx_BS.GetDataDisplay(0, 0)
            HeaderTable.Rows(0)("BS_PERIOD") = flx_BS.GetDataDisplay(1, 0)

            If Services.IsFinalized(COMPANY_ID,CONN)=False Then
                HeaderTable.Rows(0)("TR_TITLE") = flx_TRD.GetDataDisplay(0, 0)
                HeaderTable.Rows(0)("TR_PERIOD") = flx_TRD.GetDataDisplay(1, 0)
                HeaderTable.Rows(0)("PL_TITLE") = flx_PL.GetDataDisplay(0, 0)
                HeaderTable.Rows(0)("PL_PERIOD") = flx_PL.GetDataDisplay(1, 0)


                ' Every row is scanned, and a row whose type cell, trimmed and upper-cased, equals
                ' GRNDTOTAL supplies the totals. If several such rows exist, the last one wins
                ' because each overwrites row 0. Val reads the leading number of the cell text, so
                ' "1250.5" gives 1250.5 and a blank cell gives 0.
                For trdrow As Int32 = 0 To flx_TRD.Rows.Count - 1
                    Dim rowtype As String = flx_TRD.GetDataDisplay(trdrow, grdcols.type).ToUpper.Trim
                    If rowtype <> "GRNDTOTAL" Then Continue For
                    HeaderTable.Rows(0)("TR_DR_TOTAL") = Val(flx_TRD.GetDataDisplay(trdrow, grdcols.amount1))
                    HeaderTable.Rows(0)("TR_CR_TOTAL") = Val(flx_TRD.GetDataDisplay(trdrow, grdcols.amount2))

                Next

                For plrow As Int32 = 0 To flx_PL.Rows.Count - 1
                    Dim rowtype As String = flx_PL.GetDataDisplay(plrow, grdcols.type).ToUpper.Trim
                    If rowtype <> "GRNDTOTAL" Then Continue For
                    HeaderTable.Rows(0)("PL_DR_TOTAL") = Val(flx_PL.GetDataDisplay(plrow, grdcols.amount1))
                    HeaderTable.Rows(0)("PL_CR_TOTAL") = Val(flx_PL.GetDataDisplay(plrow, grdcols.amount2))

                Next

            End If
            ' The balance sheet totals are taken outside the finalized check, so they are filled
            ' in both cases.
            For bsrow As Int32 = 0 To flx_BS.Rows.Count - 1
                Dim rowtype As String = flx_BS.GetDataDisplay(bsrow, grdcols.type).ToUpper.Trim
                If rowtype <> "GRNDTOTAL" Then Continue For
                HeaderTable.Rows(0)("BS_DR_TOTAL") = Val(flx_BS.GetDataDisplay(bsrow, grdcols.amount1))
                HeaderTable.Rows(0)("BS_CR_TOTAL") = Val(flx_BS.GetDataDisplay(bsrow, grdcols.amount2))
            Next
            ' Commits row 0 and names the table HEADER once every column has been written.
            HeaderTable.AcceptChanges()
            HeaderTable.TableName = "HEADER"
            GenerateHeader = True
        Catch ex As Exception
            GenerateHeader = False
            XtraMessageBox.Show("[GenerateHeader]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Function
    ''' <summary>
    ''' Reset drops both the rows and the columns of the caller's tables, so any earlier schema is
    ''' replaced by the same five columns each time. The debit table reads the grid's left-hand
    ''' columns (acgrp1, amount1 and so on) and the credit table reads the right-hand ones. Each
    ''' side is filled in its own pass and keeps the grid's row order.
    ''' </summary>
    Private Function GenerateTrading(DRTable As DataTable, CRTable As DataTable) As Boolean
        GenerateTrading = False
        Dim datarow As DataRow
        Try
            DRTable.Reset()
            CRTable.Reset()

            DRTable.Columns.Add("ACGROUP", GetType(String))
            DRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            DRTable.Columns.Add("ACCOUNT", GetType(String))
            DRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            DRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""
            CRTable.Columns.Add("ACGROUP", GetType(String))
            CRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            CRTable.Columns.Add("ACCOUNT", GetType(String))
            CRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            CRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""
            With flx_TRD
                For trdrow As Int32 = 0 To .Rows.Count - 1
                    ' A row is taken only when its group cell is not blank and its amount is above
                    ' zero. For example, group "X" with amount "500" becomes a debit row of 500,
                    ' while an amount of "0" or "-20", or a blank group, is skipped.
                    If .GetDataDisplay(trdrow, grdcols.acgrp1).Trim.Length > 0 And Val(.GetDataDisplay(trdrow, grdcols.amount1)) > 0 Then
                        datarow = DRTable.NewRow
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(trdrow, grdcols.acgrp1_header)
                        datarow("ACGROUP") = .GetDataDisplay(trdrow, grdcols.acgrp1)
                        datarow("ACCOUNT") = .GetDataDisplay(trdrow, grdcols.particular1)
                        datarow("AMOUNT") = Val(.GetDataDisplay(trdrow, grdcols.amount1))
                        datarow("SCHEDULE") = .GetDataDisplay(trdrow, grdcols.schedule1)
                        DRTable.Rows.Add(datarow)
                    End If
                Next
                For trdrow As Int32 = 0 To .Rows.Count - 1
                    ' The credit side uses the same filter on acgrp2 and amount2, independently of
                    ' the debit side, so one grid row can feed both tables.
                    If .GetDataDisplay(trdrow, grdcols.acgrp2).Trim.Length > 0 And Val(.GetDataDisplay(trdrow, grdcols.amount2)) > 0 Then
                        datarow = CRTable.NewRow
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(trdrow, grdcols.acgrp2_header)
                        datarow("ACGROUP") = .GetDataDisplay(trdrow, grdcols.acgrp2)
                        datarow("ACCOUNT") = .GetDataDisplay(trdrow, grdcols.particular2)
                        datarow("AMOUNT") = Val(.GetDataDisplay(trdrow, grdcols.amount2))
                        datarow("SCHEDULE") = .GetDataDisplay(trdrow, grdcols.schedule2)
                        CRTable.Rows.Add(datarow)
                    End If
                Next
            End With
            GenerateTrading = True
        Catch ex As Exception
            GenerateTrading = False
            XtraMessageBox.Show("[GenerateTrading]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            datarow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same procedure as GenerateTrading, applied to flx_PL: the tables are reset, the five columns
    ''' are rebuilt, and the left and right sides are copied into the debit and credit tables.
    ''' </summary>
    Private Function GenerateProfitLoss(DRTable As DataTable, CRTable As DataTable) As Boolean
        GenerateProfitLoss = False
        Dim datarow As DataRow
        Try
            DRTable.Reset()
            CRTable.Reset()

            DRTable.Columns.Add("ACGROUP", GetType(String))
            DRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            DRTable.Columns.Add("ACCOUNT", GetType(String))
            DRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            DRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""
            CRTable.Columns.Add("ACGROUP", GetType(String))
            CRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            CRTable.Columns.Add("ACCOUNT", GetType(String))
            CRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            CRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""

            ' Rows with a blank group or a zero or negative amount, such as caption or total lines
            ' without a group, never reach the report tables.
            With flx_PL
                For plrow As Int32 = 0 To .Rows.Count - 1
                    If .GetDataDisplay(plrow, grdcols.acgrp1).Trim.Length > 0 And Val(.GetDataDisplay(plrow, grdcols.amount1)) > 0 Then
                        datarow = DRTable.NewRow
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(plrow, grdcols.acgrp1_header)
                        datarow("ACGROUP") = .GetDataDisplay(plrow, grdcols.acgrp1)
                        datarow("ACCOUNT") = .GetDataDisplay(plrow, grdcols.particular1)
                        datarow("AMOUNT") = Val(.GetDataDisplay(plrow, grdcols.amount1))
                        datarow("SCHEDULE") = .GetDataDisplay(plrow, grdcols.schedule1)
                        DRTable.Rows.Add(datarow)
                    End If

                Next
                For plrow As Int32 = 0 To .Rows.Count - 1
                    If .GetDataDisplay(plrow, grdcols.acgrp2).Trim.Length > 0 And Val(.GetDataDisplay(plrow, grdcols.amount2)) > 0 Then
                        datarow = CRTable.NewRow
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(plrow, grdcols.acgrp2_header)
                        datarow("ACGROUP") = .GetDataDisplay(plrow, grdcols.acgrp2)
                        datarow("ACCOUNT") = .GetDataDisplay(plrow, grdcols.particular2)
                        datarow("AMOUNT") = Val(.GetDataDisplay(plrow, grdcols.amount2))
                        datarow("SCHEDULE") = .GetDataDisplay(plrow, grdcols.schedule2)
                        CRTable.Rows.Add(datarow)
                    End If
                Next
            End With
            GenerateProfitLoss = True
        Catch ex As Exception
            GenerateProfitLoss = False
            XtraMessageBox.Show("[GenerateProfitLoss]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            datarow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same procedure again for flx_BS. Only the order of the first two column assignments differs,
    ''' and that has no effect on the result.
    ''' </summary>
    Private Function GenerateBalanceSheet(DRTable As DataTable, CRTable As DataTable) As Boolean
        GenerateBalanceSheet = False
        Dim datarow As DataRow
        Try
            DRTable.Reset()
            CRTable.Reset()

            DRTable.Columns.Add("ACGROUP", GetType(String))
            DRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            DRTable.Columns.Add("ACCOUNT", GetType(String))
            DRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            DRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""
            CRTable.Columns.Add("ACGROUP", GetType(String))
            CRTable.Columns.Add("ACGROUP_HEADER", GetType(String))
            CRTable.Columns.Add("ACCOUNT", GetType(String))
            CRTable.Columns.Add("AMOUNT", GetType(Double)).DefaultValue = 0
            CRTable.Columns.Add("SCHEDULE", GetType(String)).DefaultValue = ""

            With flx_BS
                For bsrow As Int32 = 0 To .Rows.Count - 1
                    If .GetDataDisplay(bsrow, grdcols.acgrp1).Trim.Length > 0 And Val(.GetDataDisplay(bsrow, grdcols.amount1)) > 0 Then
                        datarow = DRTable.NewRow
                        datarow("ACGROUP") = .GetDataDisplay(bsrow, grdcols.acgrp1)
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(bsrow, grdcols.acgrp1_header)
                        datarow("ACCOUNT") = .GetDataDisplay(bsrow, grdcols.particular1)
                        datarow("AMOUNT") = Val(.GetDataDisplay(bsrow, grdcols.amount1))
                        datarow("SCHEDULE") = .GetDataDisplay(bsrow, grdcols.schedule1)
                        DRTable.Rows.Add(datarow)
                    End If

                Next
                For bsrow As Int32 = 0 To .Rows.Count - 1
                    If .GetDataDisplay(bsrow, grdcols.acgrp2).Trim.Length > 0 And Val(.GetDataDisplay(bsrow, grdcols.amount2)) > 0 Then
                        datarow = CRTable.NewRow
                        datarow("ACGROUP") = .GetDataDisplay(bsrow, grdcols.acgrp2)
                        datarow("ACGROUP_HEADER") = .GetDataDisplay(bsrow, grdcols.acgrp2_header)
                        datarow("ACCOUNT") = .GetDataDisplay(bsrow, grdcols.particular2)
                        datarow("AMOUNT") = Val(.GetDataDisplay(bsrow, grdcols.amount2))
                        datarow("SCHEDULE") = .GetDataDisplay(bsrow, grdcols.schedule2)
                        CRTable.Rows.Add(datarow)
                    End If
                Next
            End With
            GenerateBalanceSheet = True
        Catch ex As Exception
            GenerateBalanceSheet = False
            XtraMessageBox.Show("[GenerateBalanceSheet]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            datarow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs four sums over garretra, each limited to COMPANY_ID, alcode = 0 and eptid &gt; 0. It
    ''' shows the sums in the four total text boxes and returns (NetSales + DrNotes) − (NetPurchases
    ''' + CrNotes), rounded to 2 places. For example, 10000 + 500 − (2000 + 300) gives 8200.
    ''' </summary>
    Private Function GetNetSales() As Double
        GetNetSales = 0
        Dim SQLSTRING As String = ""
        Dim DT As New DataTable
        Dim NetSales As Double = 0
        Dim NetPurchases As Double = 0
        Dim DrNotes As Double = 0
        Dim CrNotes As Double = 0
        Try
            ' The boxes are zeroed first and written only after all four queries succeed, so a
            ' failure leaves them at 0 while the function returns 0.
            TXT_TOT_SALES.EditValue = 0
            TXT_TOT_DRNOTE.EditValue = 0
            TXT_TOT_GR.EditValue = 0
            TXT_TOT_CRNOTE.EditValue = 0

            ' Each query groups by companyid, so no matching rows means no result row at all. The
            ' matching variable then stays 0, and ifnull only covers a group whose sum is null.
            SQLSTRING = "select ifnull(sum(garretra.cramount),0) as amt from garretra " _
                    & "where (garretra.menutype between 201 and 299) " _
                    & "and (garretra.companyid in (" & COMPANY_ID & ")) and (garretra.alcode=0) and (garretra.eptid>0) " _
                    & "group by garretra.companyid;"
            DT = common.GetData(SQLSTRING, CONN, False)
            If DT.Rows.Count > 0 Then NetSales = DT.Rows(0).Item("amt")
            DT.Reset()
            ' Sums dramount for menutype 701 to 799. The result is named NetPurchases here and
            ' shown in TXT_TOT_GR.
            SQLSTRING = "select ifnull(sum(garretra.dramount),0) as amt from garretra " _
                     & "left join accountmaster on (accountmaster.trnasid=garretra.actrnasid) " _
                     & "where (garretra.menutype between 701 and 799) " _
                     & "and (garretra.companyid in (" & COMPANY_ID & ")) and (garretra.alcode=0) and (garretra.eptid>0) " _
                     & "group by garretra.companyid;"
            DT = common.GetData(SQLSTRING, CONN, False)
            If DT.Rows.Count > 0 Then NetPurchases = DT.Rows(0).Item("amt")
            DT.Reset()
            ' The sw_gstr1 test is in the WHERE clause, so garretra rows with no matching
            ' menumaster row are dropped even though the join is a left join.
            SQLSTRING = "select ifnull(sum(garretra.cramount), 0) as amt from garretra " _
                      & "left join menumaster on (menumaster.menutype=garretra.menutype) " _
                      & "where (garretra.menutype between 801 and 899) " _
                      & "and (garretra.companyid in (" & COMPANY_ID & ")) and (garretra.alcode=0) and (garretra.eptid>0) and (menumaster.sw_gstr1='1') " _
                      & "group by garretra.companyid;"
            DT = common.GetData(SQLSTRING, CONN, False)
            If DT.Rows.Count > 0 Then DrNotes = DT.Rows(0).Item("amt")
            DT.Reset()
            ' Same shape as the previous query, but it sums dramount for menutype 901 to 999 into
            ' CrNotes.
            SQLSTRING = "select ifnull(sum(garretra.dramount),0) as amt from garretra " _
                     & "left join menumaster on (menumaster.menutype=garretra.menutype) " _
                     & "where (garretra.menutype between 901 and 999) " _
                     & "and (garretra.companyid in (" & COMPANY_ID & ")) and (garretra.alcode=0) and (garretra.eptid>0) and (menumaster.sw_gstr1='1') " _
                     & "group by garretra.companyid;"
            DT = common.GetData(SQLSTRING, CONN, False)
            If DT.Rows.Count > 0 Then CrNotes = DT.Rows(0).Item("amt")

            TXT_TOT_SALES.EditValue = NetSales
            TXT_TOT_DRNOTE.EditValue = DrNotes
            TXT_TOT_GR.EditValue = NetPurchases
            TXT_TOT_CRNOTE.EditValue = CrNotes


            GetNetSales = ((NetSales + DrNotes) - (NetPurchases + CrNotes))
            GetNetSales = Math.Round(GetNetSales, 2)

        Catch ex As Exception
            XtraMessageBox.Show("[GetNetSales]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposes only the table returned by the last query, since DT is reassigned on each
            ' GetData call.
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves the closing stock for COMPANY_ID as an insert or update on final. IsEntryExist
    ''' returning Nothing is taken to mean no row exists yet. Val turns the text box into a number,
    ''' so "12500.75" is stored as 12500.75 and non-numeric text is stored as 0. The commit is sent
    ''' within the same statement string.
    ''' </summary>
    Private Sub SaveClosingStock()
        Dim SQLSTRING As String = ""
        Try
            If IsNothing(common.IsEntryExist("final", "co_id", "co_id", COMPANY_ID, CONN, "")) = True Then
                SQLSTRING = "insert into final (co_id,stock) values (" & COMPANY_ID & "," & Val(TXT_STOCK.Text) & "); commit;"
            Else
                SQLSTRING = "update final set stock=" & Val(TXT_STOCK.Text) & " where (co_id=" & COMPANY_ID & "); commit;"
            End If
            common.ExecuteQry(SQLSTRING, CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveClosingStock]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sets companymaster.closed to '1' when finalize is True and to '0' otherwise, on the row
    ''' whose trnasid equals COMPANY_ID.
    ''' </summary>
    Private Sub UpdateFinalizeStatus(finalize As Boolean)
        Dim SQLSTRING As String = ""
        Try
            If finalize = True Then
                SQLSTRING = "update companymaster set closed='1' where (trnasid=" & COMPANY_ID & "); commit;"
            Else
                SQLSTRING = "update companymaster set closed='0' where (trnasid=" & COMPANY_ID & "); commit;"
            End If
            common.ExecuteQry(SQLSTRING, CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateFinalizeStatus]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads back the stock value written by SaveClosingStock. If there is no final row for the
    ''' company, or an error occurs, it returns 0, and Val gives 0 for a null or non-numeric stored
    ''' value.
    ''' </summary>
    Private Function GetSavedClosingStock() As Double
        GetSavedClosingStock = 0
        Dim sqlstring As String = ""
        Dim dt As New DataTable
        Try
            sqlstring = "select stock from final where (co_id=" & COMPANY_ID & ");"
            dt = common.GetData(sqlstring, CONN, False)
            If dt.Rows.Count > 0 Then
                GetSavedClosingStock = Val(dt.Rows(0).Item("stock"))
            End If
        Catch ex As Exception
            GetSavedClosingStock = 0
            XtraMessageBox.Show("[GetSavedClosingStock]" & NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only a bare Enter, with no Ctrl, Shift or Alt held, moves focus to TXT_STOCK with its text
    ''' selected so it can be typed over.
    ''' </summary>
    Private Sub TXT_DATE_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            TXT_STOCK.SelectAll()
            TXT_STOCK.Select()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three check boxes, and the sender identifies which one changed.
    ''' </summary>
    Private Sub CHK_TRADING_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_TRADING.CheckStateChanged, CHK_BS.CheckStateChanged, CHK_PL.CheckStateChanged
        ShowFinalizeReport(sender)
    End Sub

    ''' <summary>
    ''' Makes the three check boxes behave as a one-of-three choice. Checking one returns the main
    ''' tab to page 0, unchecks the other two, and shows data tab page 0, 1 or 2 for trading, profit
    ''' and loss, or balance sheet. Unchecking the others raises this handler again, but their
    ''' unchecked branch does nothing, so there is no loop.
    ''' </summary>
    Private Sub ShowFinalizeReport(sender As Object)
        Dim SenderCheckedit As DevExpress.XtraEditors.CheckEdit = DirectCast(sender, DevExpress.XtraEditors.CheckEdit)
        ' The match is on the control's Name, upper-cased, so renaming a check box sends it to
        ' Case Else and it stops switching tabs.
        Select Case SenderCheckedit.Name.ToUpper
            Case "CHK_TRADING"
                ' Clearing a box only clears it; the tab pages stay where they are.
                If CHK_TRADING.Checked = True Then
                    If TABCTRL_MAIN.SelectedTabPageIndex > 0 Then TABCTRL_MAIN.SelectedTabPageIndex = 0
                    CHK_PL.Checked = False
                    CHK_BS.Checked = False
                    TABCTRL_DATA.SelectedTabPageIndex = 0
                End If
            Case "CHK_PL"
                If CHK_PL.Checked = True Then
                    If TABCTRL_MAIN.SelectedTabPageIndex > 0 Then TABCTRL_MAIN.SelectedTabPageIndex = 0
                    CHK_TRADING.Checked = False
                    CHK_BS.Checked = False
                    TABCTRL_DATA.SelectedTabPageIndex = 1
                End If
            Case "CHK_BS"
                If CHK_BS.Checked = True Then
                    If TABCTRL_MAIN.SelectedTabPageIndex > 0 Then TABCTRL_MAIN.SelectedTabPageIndex = 0
                    CHK_TRADING.Checked = False
                    CHK_PL.Checked = False
                    TABCTRL_DATA.SelectedTabPageIndex = 2
                End If
            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' All three back buttons share this handler and return to the first page of the main tab
    ''' control.
    ''' </summary>
    Private Sub BTN_TRDING_BCK_Click(sender As Object, e As EventArgs) Handles BTN_TRDING_BCK.Click, BTN_PL_BACK.Click, BTN_BS_BACK.Click
        SendToHome()
    End Sub
    ''' <summary>
    ''' Changes the page only when another page is showing, which avoids setting the index it
    ''' already has.
    ''' </summary>
    Private Sub SendToHome()
        If TABCTRL_MAIN.SelectedTabPageIndex <> 0 Then TABCTRL_MAIN.SelectedTabPageIndex = 0
    End Sub
End Class
