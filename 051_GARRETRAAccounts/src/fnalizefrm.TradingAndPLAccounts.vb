' Builds the trading, profit-and-loss and balance-sheet grids of the finalization form from a
' table of account balances. Each Set method takes the distinct group and schedule pairs and walks
' them twice. The first walk writes negative balances with the Cr writers. The second lays
' positive balances with the Dr writers onto the rows already used, adding rows only when it runs
' past the end. Both end with a grand-total row that warns when the two sides differ. The Load
' methods run first: while the company is not finalized they add result and closing-stock rows
' through AddNewRow, and they hand the signed result back by reference. Any exception is shown in
' a message box and makes the method return False.
Imports GARRETRA.Listers
Imports GARRETRA.Users.Manager
Imports GARRETRA.Validator.Interface
Imports System.Data.SqlClient
Imports GARRETRA.Common
Imports GARRETRA.Accounts.LED.Lister
Imports System.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports GARRETRA.Company
Imports GARRETRA.Create_DB
Imports GARRETRA.Updater
Imports GARRETRA.Finalization.Main
Imports GARRETRA.Accounts.LED
Imports GARRETRA.Accounts.Transaction.COM
Imports GARRETRA.Accounts.MASTER
Imports GARRETRA.Accounts.Journal.COM
Imports GARRETRA.masters
Imports RaldaDor
Imports GARRETRA.Finalization
Imports GARRETRA.Portal
Imports GARRETRA.Accounts.Transaction
Imports GARRETRA.Graphical


Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills flx_TRD from pdTble and returns True only when every step completes. _TOT1 collects
    ''' the absolute value of the negative balances and _TOT2 that of the positive ones, and the two
    ''' are compared at the end.
    ''' </summary>
    Private Function SetTradingAccount(ByVal pdTble As DataTable) As Boolean
        SetTradingAccount = False
        Dim BS_ROW1 As Integer = 0
        Dim GROUP_TOT_ROW1 As Integer = 0
        Dim _DRCRS As DataRow()
        Dim _TOT As Integer = 0

        Dim pblTable As New DataTable

        Dim ATA1 As Integer = 0
        Dim ATA2 As Integer = 0
        Dim _DRTOT As Double, _CRTOT As Double, _TOT1 As Double, _TOT2 As Double
        Dim DrCrRow As DataRow

        Try
            ' The caption row below is written at whatever row index BS_ROW1 holds once the
            ' company heading has been drawn.
            SetComapnyHead(flx_TRD, BS_ROW1)

            ' Gives one row per distinct GRP_NAME and SCHD pair. A group that carries two SCHD
            ' values is visited twice, and each visit selects only that group's rows with that SCHD.
            pblTable = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")

            _TOT1 = 0
            _TOT2 = 0

            With flx_TRD
                .Item(BS_ROW1, grdcols.particular1) = "EXPENDITURE"
                .Item(BS_ROW1, grdcols.particular2) = "INCOME"
                .Item(BS_ROW1, grdcols.amount1) = "AMOUNT"
                .Item(BS_ROW1, grdcols.amount2) = "AMOUNT"

                ' Only the caption row gets this style, across every column from 0 to the last.
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75F, FontStyle.Bold, GraphicsUnit.Point)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(57, 62, 70)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.ForeColor = System.Drawing.Color.White
                ' First pass: one block per group whose rows have a negative balance. Groups with
                ' no such rows add no grid rows at all.
                For Each DrCrRow In pblTable.Rows
                    _DRTOT = 0
                    ' Single quotes in names are doubled so the filter string stays valid.
                    ' ISNULL(SCHD,'') lets rows with a null schedule match, because a DBNull SCHD
                    ' turns into an empty string through ToString. Results are sorted by schedule,
                    ' then account.
                    _DRCRS = pdTble.Select("GRP_NAME='" & DrCrRow.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & DrCrRow.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL<0", "SCHD,ACCOUNT")

                    If _DRCRS.Length > 0 Then
                        'group header
                        BS_ROW1 = .Rows.Add.Index

                        ' ATA1 keeps the first row used by the first pass. The second pass starts
                        ' writing there so its entries sit beside these.
                        If ATA1 = 0 Then ATA1 = BS_ROW1
                        ' Schedules BA and AA are compared case-insensitively and get no group
                        ' header or subtotal. Every other schedule gets a header row, one row per
                        ' account and a subtotal row.
                        If DrCrRow.Item("SCHD").ToString.ToUpper <> "BA" And DrCrRow.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TOT += 1
                            WriteCrGroupHeader(flx_TRD, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                BS_ROW1 = .Rows.Add.Index
                                WriteCrSide(flx_TRD, BS_ROW1, _DRCRS(IGRPS), False)
                                ' Val reads the balance and Math.Abs makes it positive. For
                                ' example, balances -100 and -50 give a subtotal of 150, and 150
                                ' is added to _TOT1.
                                _DRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT1 += _DRTOT
                            BS_ROW1 = .Rows.Add.Index
                            WriteCrSubTotal(flx_TRD, BS_ROW1, _DRTOT)
                        Else
                            ' For BA and AA every account is written onto the single row just
                            ' added, not onto a new row each. Each balance is still added to the
                            ' group total.
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                WriteCrSide(flx_TRD, BS_ROW1, _DRCRS(IGRPS), False)
                                _DRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT1 += _DRTOT
                        End If

                    End If
                    ' Lets the form repaint and handle input between groups while the grid is
                    ' built.
                    Application.DoEvents()
                Next

                ' Rewinds to the first row of the first pass. ATA1 is then reused as a flag for
                ' the second pass.
                BS_ROW1 = ATA1
                ATA1 = 0
                _TOT = 0


                For Each DrCrRow In pblTable.Rows
                    _CRTOT = 0
                    _DRCRS = pdTble.Select("GRP_NAME='" & DrCrRow.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & DrCrRow.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")

                    If _DRCRS.Length > 0 Then
                        'group header
                        If ATA1 = 1 Then
                            ' From the second group on, the writer moves down one row. It adds a
                            ' row only when it is already on the last one, so existing first-pass
                            ' rows are reused.
                            If BS_ROW1 = (.Rows.Count - 1) Then
                                BS_ROW1 = .Rows.Add.Index
                            Else
                                BS_ROW1 += 1
                            End If
                        Else
                            ' The first positive group is written on row ATA1 itself without
                            ' moving, which aligns its header with the first negative block.
                            ATA1 = 1
                        End If

                        ' Positive side, same rule as the first pass for ordinary schedules:
                        ' header, accounts, then a subtotal, each on the next row or a new one.
                        If DrCrRow.Item("SCHD").ToString.ToUpper <> "BA" And DrCrRow.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TOT += 1
                            WriteDrGroupHeader(flx_TRD, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1

                                ' The same move-or-add step is used before every account row, so
                                ' this side never overwrites a row it wrote itself.
                                If BS_ROW1 = (.Rows.Count - 1) Then
                                    BS_ROW1 = .Rows.Add.Index
                                Else
                                    BS_ROW1 += 1
                                End If

                                WriteDrSide(flx_TRD, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next

                            _TOT2 += _CRTOT

                            If BS_ROW1 = (.Rows.Count - 1) Then
                                BS_ROW1 = .Rows.Add.Index
                            Else
                                BS_ROW1 += 1
                            End If

                            WriteDrSubTotal(flx_TRD, BS_ROW1, _CRTOT)
                        ElseIf DrCrRow.Item("SCHD").ToString.ToUpper = "BA" Then
                            ' On the positive side BA is treated differently from the first pass.
                            ' It gets a header and one row per account, but no subtotal row.
                            _TOT += 1
                            WriteDrGroupHeader(flx_TRD, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1

                                If BS_ROW1 = (.Rows.Count - 1) Then
                                    BS_ROW1 = .Rows.Add.Index
                                Else
                                    BS_ROW1 += 1
                                End If

                                WriteDrSide(flx_TRD, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next

                            _TOT2 += _CRTOT

                        Else

                            ' Only AA reaches here. Its accounts are written onto the current row
                            ' with no header, and their balances still count toward _TOT2.
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                WriteDrSide(flx_TRD, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT2 += _CRTOT

                        End If

                    End If
                    Application.DoEvents()
                Next

                ' The grand-total row always goes after the last grid row, below whichever side
                ' ran longer.
                BS_ROW1 = .Rows.Add.Index

                .Item(BS_ROW1, grdcols.particular1) = "Total"
                .Item(BS_ROW1, grdcols.particular2) = "Total"
                .Item(BS_ROW1, grdcols.type) = "GRNDTOTAL"

                ' amount1 shows the positive-balance total and amount2 the negative-balance total,
                ' each formatted with the company decimal format.
                .Item(BS_ROW1, grdcols.amount1) = _TOT2.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(BS_ROW1, grdcols.amount2) = _TOT1.ToString(COMPANY_DESIMALS_FORMAT)

                ' The check compares the formatted display text, so the sides count as equal when
                ' they agree once rounded to that format. A mismatch only shows a warning; the
                ' method still returns True.
                If Val(.GetDataDisplay(BS_ROW1, grdcols.amount1)) <> Val(.GetDataDisplay(BS_ROW1, grdcols.amount2)) Then
                    MessageBox.Show("Difference in your Balance Sheet. Check your Trial Balance.")
                End If

                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0F, FontStyle.Bold, GraphicsUnit.Point)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(57, 62, 70)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.ForeColor = System.Drawing.Color.White

            End With

            SetTradingAccount = True

        Catch ex As Exception
            ' Any failure while drawing leaves the grid as far as it got and returns False.
            SetTradingAccount = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetTradingAccount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Adds the gross and net result rows to pdTble, draws the P&amp;L grid, and shows the net
    ''' profit percentage. TRADE_BALANCE comes in as the trading result (negative means gross loss).
    ''' It goes out as the net result: negative for a net loss, positive for a net profit.
    ''' </summary>
    Private Function LoadProfitLossAccount(ByVal pdTble As DataTable, ByRef TRADE_BALANCE As Double) As Boolean
        LoadProfitLossAccount = False

        Dim _SUMDreamt, _sumCramt As Object

        Dim _TOTAL As Double = 0
        Dim data_str As String = ""

        Dim _SALES As Double = 0

        Try
            ' Once the company is finalized nothing is added or drawn, and the method returns
            ' True.
            If Services.IsFinalized(COMPANY_ID, CONN) = False Then
                ' Gross loss keeps a positive magnitude, e.g. -400 gives 400. Gross profit is
                ' negated, e.g. 400 gives -400.
                If TRADE_BALANCE < 0 Then
                    _TOTAL = Math.Abs(TRADE_BALANCE)
                    data_str = "GROSS LOSS"
                Else
                    _TOTAL = -TRADE_BALANCE
                    data_str = "GROSS PROFIT"
                End If

                ' The fourth argument gets the balance only for a loss and the fifth only for a
                ' profit. For example, TRADE_BALANCE 400 passes 0 and 400, while -400 passes -400
                ' and 0.
                If AddNewRow(pdTble, -3, data_str, IIf(TRADE_BALANCE < 0, TRADE_BALANCE, 0), IIf(TRADE_BALANCE < 0, 0, TRADE_BALANCE), _TOTAL, "#GROSS", 100000000, "ZA", "ZA_" & data_str, -1) = True Then
                    ' Compute returns Object, so the subtraction below relies on late binding of
                    ' the two sums.
                    _SUMDreamt = pdTble.Compute("SUM(DR_AMT)", "")
                    _sumCramt = pdTble.Compute("SUM(CR_AMT)", "")
                    ' TRADE_BALANCE is replaced by the debit-minus-credit difference of the whole
                    ' table, including the gross row just added.
                    TRADE_BALANCE = (_SUMDreamt - _sumCramt)

                    ' A positive difference is a net loss and is stored negative. For example,
                    ' sums 1200 and 900 give 300, which becomes -300. Sums 900 and 1200 give -300,
                    ' which becomes a net profit of 300.
                    If TRADE_BALANCE > 0 Then
                        TRADE_BALANCE = -TRADE_BALANCE
                        ' If adding the net row fails, the method exits and still returns False.
                        If AddNewRow(pdTble, 200000000, "NET LOSS", 0, TRADE_BALANCE, TRADE_BALANCE, "#NL", 200000000, "ZB", "ZB_NET LOSS", -1) <> True Then Exit Function
                    Else
                        TRADE_BALANCE = Math.Abs(TRADE_BALANCE)
                        If AddNewRow(pdTble, 200000000, "NET PROFIT", TRADE_BALANCE, 0, TRADE_BALANCE, "#NP", 200000000, "ZB", "ZB_NET PROFIT", -1) <> True Then Exit Function

                    End If

                    ' The grid is drawn from the table only after both result rows have been
                    ' added, so the totals include them.
                    LoadProfitLossAccount = SetPLAccount(pdTble)
                    _SALES = GetTotalSales() - GetTotalSalesRetrun()
                    ' Net result divided by sales minus sales returns, as a percentage to three
                    ' decimals. Zero net sales yields an infinite or NaN value here, not an
                    ' exception.
                    TXT_NP_PERC.Text = "NP % : " & (TRADE_BALANCE / _SALES * 100).ToString("0.000")
                End If


            Else
                LoadProfitLossAccount = True
            End If

        Catch ex As Exception
            ' This runs for failures anywhere above, including the percentage step after drawing.
            LoadProfitLossAccount = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadProfitLossAccount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Same two-pass layout and grand-total check as SetTradingAccount, applied to flx_PL instead
    ''' of flx_TRD.
    ''' </summary>
    Private Function SetPLAccount(ByVal pdTble As DataTable) As Boolean
        SetPLAccount = False
        Dim BS_ROW1 As Integer = 0
        Dim _DRCRS As DataRow()
        Dim _TOT As Integer = 0
        Dim _DRTOT As Double, _CRTOT As Double, _TOT1 As Double, _TOT2 As Double
        Dim pblTable As New DataTable

        Dim ATA1 As Integer = 0
        Dim ATA2 As Integer = 0
        Dim DrCrRow As DataRow

        Try
            SetComapnyHead(flx_PL, BS_ROW1)

            ' The distinct group and schedule pairs follow the order of DefaultView, so both
            ' passes visit groups in the same order.
            pblTable = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")

            _TOT1 = 0
            _TOT2 = 0

            With flx_PL
                .Item(BS_ROW1, grdcols.particular1) = "EXPENDITURE"
                .Item(BS_ROW1, grdcols.particular2) = "INCOME"
                .Item(BS_ROW1, grdcols.amount1) = "AMOUNT"
                .Item(BS_ROW1, grdcols.amount2) = "AMOUNT"

                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75F, FontStyle.Bold, GraphicsUnit.Point)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(57, 62, 70)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.ForeColor = System.Drawing.Color.White

                For Each DrCrRow In pblTable.Rows
                    _DRTOT = 0
                    _DRCRS = pdTble.Select("GRP_NAME='" & DrCrRow.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & DrCrRow.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL<0", "SCHD,ACCOUNT")

                    If _DRCRS.Length > 0 Then
                        'group header
                        BS_ROW1 = .Rows.Add.Index

                        If ATA1 = 0 Then ATA1 = BS_ROW1
                        If DrCrRow.Item("SCHD").ToString.ToUpper <> "BA" And DrCrRow.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TOT += 1
                            WriteCrGroupHeader(flx_PL, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                BS_ROW1 = .Rows.Add.Index
                                WriteCrSide(flx_PL, BS_ROW1, _DRCRS(IGRPS), False)
                                _DRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT1 += _DRTOT
                            BS_ROW1 = .Rows.Add.Index
                            WriteCrSubTotal(flx_PL, BS_ROW1, _DRTOT)
                        Else
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                WriteCrSide(flx_PL, BS_ROW1, _DRCRS(IGRPS), False)
                                _DRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT1 += _DRTOT
                        End If

                    End If
                    Application.DoEvents()
                Next

                ' Rewinds to the first row used by the negative pass so positive entries are
                ' written beside it.
                BS_ROW1 = ATA1
                ATA1 = 0
                _TOT = 0


                For Each DrCrRow In pblTable.Rows
                    _CRTOT = 0
                    _DRCRS = pdTble.Select("GRP_NAME='" & DrCrRow.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & DrCrRow.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")

                    If _DRCRS.Length > 0 Then
                        'group header
                        If ATA1 = 1 Then
                            If BS_ROW1 = (.Rows.Count - 1) Then
                                BS_ROW1 = .Rows.Add.Index
                            Else
                                BS_ROW1 += 1
                            End If
                        Else
                            ATA1 = 1
                        End If

                        If DrCrRow.Item("SCHD").ToString.ToUpper <> "BA" And DrCrRow.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TOT += 1
                            WriteDrGroupHeader(flx_PL, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1

                                If BS_ROW1 = (.Rows.Count - 1) Then
                                    BS_ROW1 = .Rows.Add.Index
                                Else
                                    BS_ROW1 += 1
                                End If

                                WriteDrSide(flx_PL, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next

                            _TOT2 += _CRTOT

                            If BS_ROW1 = (.Rows.Count - 1) Then
                                BS_ROW1 = .Rows.Add.Index
                            Else
                                BS_ROW1 += 1
                            End If

                            WriteDrSubTotal(flx_PL, BS_ROW1, _CRTOT)
                        ElseIf DrCrRow.Item("SCHD").ToString.ToUpper = "BA" Then
                            _TOT += 1
                            WriteDrGroupHeader(flx_PL, BS_ROW1, DrCrRow.Item("GRP_NAME").ToString, DrCrRow.Item("SCHD"))
                            For IGRPS As Integer = 0 To _DRCRS.Length - 1

                                If BS_ROW1 = (.Rows.Count - 1) Then
                                    BS_ROW1 = .Rows.Add.Index
                                Else
                                    BS_ROW1 += 1
                                End If

                                WriteDrSide(flx_PL, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next

                            _TOT2 += _CRTOT
                        Else

                            For IGRPS As Integer = 0 To _DRCRS.Length - 1
                                WriteDrSide(flx_PL, BS_ROW1, _DRCRS(IGRPS), False)
                                _CRTOT += Math.Abs(Val(_DRCRS(IGRPS).Item("BAL")))
                            Next
                            _TOT2 += _CRTOT

                        End If

                    End If
                    Application.DoEvents()
                Next

                BS_ROW1 = .Rows.Add.Index

                .Item(BS_ROW1, grdcols.particular1) = "Total"
                .Item(BS_ROW1, grdcols.particular2) = "Total"
                .Item(BS_ROW1, grdcols.type) = "GRNDTOTAL"

                ' As in the trading grid, amount1 holds the positive total and amount2 the
                ' negative one.
                .Item(BS_ROW1, grdcols.amount1) = _TOT2.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(BS_ROW1, grdcols.amount2) = _TOT1.ToString(COMPANY_DESIMALS_FORMAT)

                If Val(.GetDataDisplay(BS_ROW1, grdcols.amount1)) <> Val(.GetDataDisplay(BS_ROW1, grdcols.amount2)) Then
                    MessageBox.Show("Difference in your Balance Sheet. Check your Trial Balance.")
                End If

                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0F, FontStyle.Bold, GraphicsUnit.Point)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(57, 62, 70)
                .GetCellRange(BS_ROW1, 0, BS_ROW1, .Cols.Count - 1).StyleNew.ForeColor = System.Drawing.Color.White

            End With
            SetPLAccount = True

        Catch ex As Exception
            SetPLAccount = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetPLAccount", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The distinct-pairs table is disposed here whether drawing succeeds or fails.
            pblTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Adds the net result, and closing stock while not finalized, to pdTble, then returns whatever
    ''' SetBalanceSheet returns. PL_BALANCE follows the sign rule set by LoadProfitLossAccount:
    ''' negative is a net loss.
    ''' </summary>
    Private Function LoadBalanceSeet(ByVal pdTble As DataTable, ByRef PL_BALANCE As Double) As Boolean
        LoadBalanceSeet = False
        'closing stock
        Dim _sum As Double
        Dim data_str As String = ""

        Try
            ' A loss gives a positive _sum, e.g. -300 becomes 300. A profit gives a negative one,
            ' e.g. 300 becomes -300.
            If PL_BALANCE < 0 Then
                _sum = Math.Abs(PL_BALANCE)
                data_str = "NET LOSS"
            Else
                _sum = -PL_BALANCE
                data_str = "NET PROFIT"
            End If
            ' The closing-stock row is added only while the company is not finalized. The
            ' net-result row is added in both cases.
            If Services.IsFinalized(COMPANY_ID, CONN) = False Then

                ' The stock amount is read from txt_stock with Val, which stops at the first
                ' character that is not part of a number and gives 0 for empty text. The row uses
                ' schedule BA. If the add fails, the method exits and returns False.
                If AddNewRow(pdTble, -1, "CLOSING STOCK", Val(txt_stock.Text), 0, Val(txt_stock.Text), "INVENTORIES", 100000000, "BA", "BA_CLOSING STOCK", 0) <> True Then Exit Function
                ' For a loss of 300 this passes 300 and 0; for a profit of 300 it passes 0 and
                ' -300. The row uses schedule AA. If the add fails, SetBalanceSheet is skipped and
                ' the method returns False.
                If AddNewRow(pdTble, -2, data_str, IIf(_sum < 0, 0, _sum), IIf(_sum < 0, _sum, 0), _sum, data_str, 200000000, "AA", "AA_" & data_str, 1) = True Then

                    LoadBalanceSeet = SetBalanceSheet(pdTble)
                End If
            Else
                ' Same net-result row as the unfinalized branch, but without a closing-stock row.
                If AddNewRow(pdTble, -2, data_str, IIf(_sum < 0, 0, _sum), IIf(_sum < 0, _sum, 0), _sum, data_str, 200000000, "AA", "AA_" & data_str, 1) = True Then

                    LoadBalanceSeet = SetBalanceSheet(pdTble)
                End If
            End If

        Catch ex As Exception
            ' Any failure returns False after the message, with the rows added so far still in
            ' pdTble.
            LoadBalanceSeet = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadBalanceSeet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try

    End Function

End Class
