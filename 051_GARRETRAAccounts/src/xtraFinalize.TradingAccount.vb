' Fills the trading and profit-and-loss grids of the finalize form from ledger totals. SetData
' clears a grid, picks an account type by the grid's name, and GetData returns one row per account
' with its summed debits, credits and balance for the chosen companies and date range. The Load
' functions append balancing rows (closing stock, then the gross or net result) to that table and
' hand it to a writer such as SetTradingAccount. That writer puts credit groups in the right-hand
' columns and debit groups in the left-hand columns, sharing the same rows. The gross result
' leaves LoadTradingAccount through its ByRef argument, and LoadProfitLossAccount reads that value
' as the gross profit or loss it starts from.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the chosen Load function succeeds. DIFFERENCE is passed on by
    ''' reference, so whatever the Load function leaves in it reaches the caller.
    ''' </summary>
    Private Function SetData(ByVal pflx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef DIFFERENCE As Double) As Boolean

        SetData = False
        Dim DT As New DataTable
        Try


            ' net_sales is refreshed before any Load function runs, because both use it to work
            ' out their percentage boxes.
            net_sales = GetNetSales()
            ' The grid is emptied even when the Load function writes nothing, for example when the
            ' company is already finalized.
            pflx.Rows.Count = 0
            pflx.BeginUpdate()
            ' Grid names are compared in upper case, so the dispatch ignores letter case. Any grid
            ' that is neither the trading grid nor the P&L grid is loaded as the balance sheet.
            Select Case pflx.Name.ToUpper
                Case "flx_TRD".ToUpper
                    DT = GetData(1, False)
                    If Not IsNothing(DT) Then SetData = LoadTradingAccount(DT, DIFFERENCE)


                Case "flx_PL".ToUpper
                    DT = GetData(2, False)
                    If Not IsNothing(DT) Then SetData = LoadProfitLossAccount(DT, DIFFERENCE)


                Case Else

                    DT = GetData(3, True)
                    If Not IsNothing(DT) Then SetData = LoadBalanceSeet(DT, DIFFERENCE)

            End Select
        Catch ex As Exception
            SetData = False
            XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block always calls EndUpdate, so the grid resumes drawing whether or not
            ' loading succeeded.
            If DT IsNot Nothing Then DT.Dispose()
            pflx.EndUpdate()
        End Try
    End Function

    ''' <summary>
    ''' On any failure this returns Nothing instead of an empty table, and SetData checks for that
    ''' before loading.
    ''' </summary>
    Private Function GetData(ByVal pACTYPE As Integer, ByVal BalanceSheet As Boolean) As DataTable
        GetData = New DataTable("tt")

        Dim SqlStr As String = ""
        Dim strGrp As String = ""

        Try
            ' Rows are sorted by schedule and then account name. SetTradingAccount takes its group
            ' order from this sort.
            strGrp = "order by schd,sort_ac "

            ' The company selection is split on commas, empty entries are dropped, and each id is
            ' trimmed and converted to Long. For example, "3, 5,,7" becomes "3,5,7". A non-numeric
            ' entry throws and ends up in the Catch below.
            Dim companyIds As String = String.Join(",", Convert.ToString(CMB_COMPANY.EditValue).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(id) CLng(id.Trim()).ToString()))

            ' Accounts with no master record still appear under placeholder names. Only accounts
            ' whose debit and credit totals differ are returned (having bal <> 0). A positive bal
            ' means net debit and a negative bal means net credit.
            SqlStr = "select accountmaster.trnasid as id,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as account, ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as sort_ac, " _
                & " sum(garretra.dramount) as dr_amt,sum(garretra.cramount) as cr_amt, (sum(garretra.dramount) - sum(garretra.cramount)) as bal," _
                & " ifnull(acgroupmaster.acgpname,'GROUP NOT FOUND') as grp_name, ifnull(acgroupmaster.trnasid,0) as grp_id, " _
                & " ifnull(acgroupmaster.schedule,space(1)) as schd, garretra.menutype" _
                & " from garretra" _
                & " left join accountmaster on (garretra.actrnasid = accountmaster.trnasid)" _
                & " left join acgroupmaster on (accountmaster.actypegrpid=acgroupmaster.trnasid)" _
                & " where (accountmaster.actype=" & pACTYPE.ToString() & ") and (garretra.companyid in (" & companyIds & ")) and " _
                & "(garretra.acdate between '" & DateTime.Parse(TXT_FOM_DT.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_TO_DATE.Text).ToString("yyyy/MM/dd") & "') " _
                & "group by id having (bal <> 0) " & strGrp & ";"

            Using SDA As New MySqlDataAdapter(SqlStr, CONN)
                SDA.Fill(GetData)
            End Using

        Catch ex As Exception
            GetData = Nothing
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' When the company is already finalized, this returns True without writing rows and leaves
    ''' DIFFERENCE untouched. If the closing-stock row cannot be added, it returns False without
    ''' showing a message.
    ''' </summary>
    Private Function LoadTradingAccount(ByVal pdTble As DataTable, ByRef DIFFERENCE As Double) As Boolean
        LoadTradingAccount = False
        Try
            If Not Services.IsFinalized(COMPANY_ID, CONN) Then
                ' Closing stock is added as a synthetic row with id -1 in group INVENTORIES,
                ' schedule "ZA", so it sorts after the ledger schedules. The stock value goes in
                ' the credit position and its negation in the balance.
                If AddNewRow(pdTble, -1, "CLOSING STOCK", 0, Val(TXT_STOCK.Text), -Val(TXT_STOCK.Text), "INVENTORIES", 100000000, "ZA", -1) Then
                    Dim BALA1 As Double = pdTble.Compute("SUM(DR_AMT)", "")
                    Dim BALA2 As Double = pdTble.Compute("SUM(CR_AMT)", "")
                    ' The gross result is total debits minus total credits. For example, debits of
                    ' 500 and credits of 450 give 50. Because this is positive, it is a gross loss
                    ' and DIFFERENCE becomes -50.
                    DIFFERENCE = (BALA1 - BALA2)


                    ' After this branch, DIFFERENCE is negative for a gross loss and positive (or
                    ' zero) for a gross profit. LoadProfitLossAccount relies on this sign.
                    If DIFFERENCE > 0 Then
                        DIFFERENCE = -DIFFERENCE
                        If Not AddNewRow(pdTble, 200000000, "GROSS LOSS TO P & L ACCOUNT", 0, DIFFERENCE, DIFFERENCE, "GROSS LOSS", 200000000, "ZB", -1) Then Exit Function
                    Else
                        DIFFERENCE = Math.Abs(DIFFERENCE)
                        If Not AddNewRow(pdTble, 200000000, "GROSS PROFIT TO P & L ACCOUNT", DIFFERENCE, 0, DIFFERENCE, "GROSS PROFIT", 200000000, "ZB", -1) Then Exit Function
                    End If

                    LoadTradingAccount = SetTradingAccount(pdTble)

                    ' The percentage keeps DIFFERENCE's sign. A profit of 50 on net sales of 1000
                    ' shows "5.00", and a loss shows a negative figure. The box is left unchanged
                    ' when net sales are zero.
                    If net_sales <> 0 Then TXT_GP_PERC.Text = (DIFFERENCE / net_sales * 100).ToString("0.00")
                End If
            Else
                LoadTradingAccount = True
            End If
        Catch ex As Exception
            LoadTradingAccount = False
            XtraMessageBox.Show("[LoadTradingAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The heading row comes first. Then a first pass writes credit groups down the right-hand
    ''' columns, and a second pass writes debit groups down the left-hand columns of the same rows,
    ''' adding rows only when it runs past the last one. A grand total row ends the grid.
    ''' </summary>
    Private Function SetTradingAccount(ByVal pdTble As DataTable) As Boolean
        SetTradingAccount = False

        Dim INDEX As Integer = 0
        Try
            Dim mDR() As DataRow
            Dim mCR() As DataRow
            Dim i As Integer = 0
            Dim RowIndx As Integer = 0
            Dim mDt As New DataTable
            Dim F As Integer = 0

            Dim BALANCE As Double, BALANCE2 As Double
            Dim DR_BALANCE As Double, DR_BALANCE2 As Double

            ' DoEvents lets the form process pending messages while the grid is being built.
            System.Windows.Forms.Application.DoEvents()
            SetComapnyHead(flx_TRD, INDEX)
            ' Takes the distinct group/schedule pairs in the table's current order. Both passes
            ' walk groups in this order.
            mDt = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")


            DR_BALANCE2 = 0 : BALANCE2 = 0

            With flx_TRD
                .Item(INDEX, grdcols.particular1) = "EXPENDITURE" : .Item(INDEX, grdcols.particular2) = "INCOME"
                .Item(INDEX, grdcols.amount1) = "AMOUNT" : .Item(INDEX, grdcols.amount2) = "AMOUNT"

                .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.Font = New Drawing.Font("Segoe UI Semibold", 11, FontStyle.Bold)
                .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro

                For Each R As DataRow In mDt.Rows
                    BALANCE = 0
                    ' Quotes are doubled so that group names containing apostrophes keep the
                    ' Select filter valid. ISNULL(SCHD,'') matches a null schedule to the empty
                    ' string that ToString gives for DBNull.
                    mCR = pdTble.Select("GRP_NAME='" & R.Item("GRP_NAME").ToString().Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & R.Item("SCHD").ToString().Replace("'", "''") & "' AND BAL<0", " SCHD,ACCOUNT")



                    If mCR.Length > 0 Then
                        INDEX = .Rows.Add().Index
                        ' RowIndx records the first row used by the credit side, which is where
                        ' the debit pass starts.
                        If RowIndx = 0 Then
                            RowIndx = INDEX
                        End If

                        ' Ordinary groups get a header, one row per account and a subtotal row.
                        ' Subtotals use absolute balances, so accounts with balances -200 and -50
                        ' give 250.
                        If R.Item("SCHD").ToString().ToUpper <> "BA" And R.Item("SCHD").ToString().ToUpper <> "AA" Then
                            F = F + 1
                            WriteCrGroupHeader(flx_TRD, INDEX, R.Item("GRP_NAME").ToString(), R.Item("SCHD"))

                            For S As Integer = 0 To mCR.Length - 1
                                INDEX = .Rows.Add().Index
                                WriteCrSide(flx_TRD, INDEX, mCR(S), False)
                                BALANCE = BALANCE + Math.Abs(Val(mCR(S).Item("BAL")))
                            Next
                            BALANCE2 = BALANCE2 + BALANCE


                            INDEX = .Rows.Add().Index
                            WriteCrSubTotal(flx_TRD, INDEX, BALANCE)


                        Else


                            ' For schedules BA and AA, there is no header or subtotal. Every
                            ' account in the group is written to the single row just added, and
                            ' all of their balances still count toward the credit total.
                            For S As Integer = 0 To mCR.Length - 1
                                WriteCrSide(flx_TRD, INDEX, mCR(S), False)
                                BALANCE = BALANCE + Math.Abs(Val(mCR(S).Item("BAL")))
                            Next
                            BALANCE2 = BALANCE2 + BALANCE

                        End If
                    End If

                Next

                ' If no credit group added a row, RowIndx is still 0 and the debit side starts
                ' writing at grid row 0.
                INDEX = RowIndx
                RowIndx = 0 : F = 0

                For Each R As DataRow In mDt.Rows


                    DR_BALANCE = 0
                    mDR = pdTble.Select("GRP_NAME='" & R.Item("GRP_NAME").ToString().Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & R.Item("SCHD").ToString().Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")

                    If mDR.Length > 0 Then
                        ' RowIndx now acts as a flag. The first debit group reuses the starting
                        ' row, and each later group moves down one row, adding a row only at the
                        ' end of the grid.
                        If RowIndx = 1 Then
                            If INDEX = .Rows.Count - 1 Then
                                INDEX = .Rows.Add().Index
                            Else
                                INDEX += 1
                            End If
                        Else
                            RowIndx = 1
                        End If


                        If R.Item("SCHD").ToString().ToUpper <> "BA" And R.Item("SCHD").ToString().ToUpper <> "AA" Then
                            F = F + 1

                            WriteDrGroupHeader(flx_TRD, INDEX, R.Item("GRP_NAME").ToString(), R.Item("SCHD"))

                            For S As Integer = 0 To mDR.Length - 1
                                If INDEX = .Rows.Count - 1 Then
                                    INDEX = .Rows.Add().Index
                                Else
                                    INDEX += 1
                                End If

                                WriteDrSide(flx_TRD, INDEX, mDR(S), False)
                                DR_BALANCE = DR_BALANCE + Math.Abs(Val(mDR(S).Item("BAL")))
                            Next
                            DR_BALANCE2 = DR_BALANCE2 + DR_BALANCE


                            If INDEX = .Rows.Count - 1 Then
                                INDEX = .Rows.Add().Index
                            Else
                                INDEX += 1
                            End If

                            WriteDrSubTotal(flx_TRD, INDEX, DR_BALANCE)
                        Else
                            ' On the debit side, schedule BA gets a header and account rows but no
                            ' subtotal. AA accounts are all written to the current row with no
                            ' header.
                            If R.Item("SCHD").ToString().ToUpper = "BA" Then

                                F = F + 1
                                WriteDrGroupHeader(flx_TRD, INDEX, R.Item("GRP_NAME").ToString(), R.Item("SCHD"))


                                For S As Integer = 0 To mDR.Length - 1
                                    If INDEX = .Rows.Count - 1 Then
                                        INDEX = .Rows.Add().Index
                                    Else
                                        INDEX += 1
                                    End If
                                    WriteDrSide(flx_TRD, INDEX, mDR(S), False)
                                    DR_BALANCE = DR_BALANCE + Math.Abs(Val(mDR(S).Item("BAL")))
                                Next
                                DR_BALANCE2 = DR_BALANCE2 + DR_BALANCE

                            Else

                                For S As Integer = 0 To mDR.Length - 1
                                    WriteDrSide(flx_TRD, INDEX, mDR(S), False)
                                    DR_BALANCE = DR_BALANCE + Math.Abs(Val(mDR(S).Item("BAL")))
                                Next
                                DR_BALANCE2 = DR_BALANCE2 + DR_BALANCE

                            End If
                        End If
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next

                ' In the grand total row, amount1 carries the debit total and amount2 the credit
                ' total, each under its own column.
                INDEX = .Rows.Add().Index

                .Item(INDEX, grdcols.particular1) = "TOTAL"

                .Item(INDEX, grdcols.particular2) = "TOTAL"
                .Item(INDEX, grdcols.type) = "GRNDTOTAL"

                .Item(INDEX, grdcols.amount1) = DR_BALANCE2.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(INDEX, grdcols.amount2) = BALANCE2.ToString(COMPANY_DESIMALS_FORMAT)

                ' The totals are compared through their displayed, formatted text. A mismatch
                ' therefore depends on the company's decimal format, and the status picture and
                ' red text flag it.
                If Val(.GetDataDisplay(INDEX, grdcols.amount1)) <> Val(.GetDataDisplay(INDEX, grdcols.amount2)) Then
                    PIC_TRAD.Image = IMG_COLL.Images(0)
                    PIC_TRAD.ToolTip = "Difference in Trading Account"
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.Font = New Drawing.Font("Segoe UI Semibold", 11, FontStyle.Bold)
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.ForeColor = Color.Red

                Else
                    PIC_TRAD.Image = IMG_COLL.Images(1)
                    PIC_TRAD.ToolTip = ""
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.Font = New Drawing.Font("Segoe UI Semibold", 11, FontStyle.Bold)
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    .GetCellRange(INDEX, 0, INDEX, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                End If

            End With

            SetTradingAccount = True
        Catch ex As Exception
            SetTradingAccount = False
            XtraMessageBox.Show("[SetTradingAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' This expects TRADE_BALANCE to carry the gross result from LoadTradingAccount: negative for a
    ''' gross loss and positive for a gross profit. It is overwritten with the net result, which is
    ''' positive for a profit and negative for a loss.
    ''' </summary>
    Private Function LoadProfitLossAccount(ByVal pdTble As DataTable, ByRef TRADE_BALANCE As Double) As Boolean
        LoadProfitLossAccount = False
        Dim BALA1 As Double
        Dim BALA2 As Double
        Dim DIFFERENCE As Double = 0
        Dim STR As String = ""
        Try
            If Not Services.IsFinalized(COMPANY_ID, CONN) Then
                ' A gross loss of -50 gives DIFFERENCE 50 and the label "GROSS LOSS". A gross
                ' profit of 80 gives DIFFERENCE -80 and the label "GROSS PROFIT".
                If TRADE_BALANCE < 0 Then
                    DIFFERENCE = Math.Abs(TRADE_BALANCE)
                    STR = "GROSS LOSS"
                Else
                    DIFFERENCE = -TRADE_BALANCE
                    STR = "GROSS PROFIT"
                End If
                ' The carried-forward row has id -3 and schedule "ZA". The negative gross loss
                ' goes in the first amount position, or the gross profit in the second, with
                ' DIFFERENCE as the balance.
                If AddNewRow(pdTble, -3, STR, IIf(TRADE_BALANCE < 0, TRADE_BALANCE, 0), IIf(TRADE_BALANCE < 0, 0, TRADE_BALANCE), DIFFERENCE, STR, 100000000, "ZA", -1) Then

                    BALA1 = pdTble.Compute("SUM(DR_AMT)", "")
                    BALA2 = pdTble.Compute("SUM(CR_AMT)", "")
                    ' Net result is computed the same way as in the trading account: a positive
                    ' debit-minus-credit total is a net loss and is negated, otherwise it is made
                    ' positive as a net profit.
                    TRADE_BALANCE = (BALA1 - BALA2)


                    If TRADE_BALANCE > 0 Then
                        TRADE_BALANCE = -TRADE_BALANCE
                        If Not AddNewRow(pdTble, 200000000, "NET LOSS", 0, TRADE_BALANCE, TRADE_BALANCE, "NET LOSS", 200000000, "ZB", -1) Then Exit Function
                    Else
                        TRADE_BALANCE = Math.Abs(TRADE_BALANCE)
                        If Not AddNewRow(pdTble, 200000000, "NET PROFIT", TRADE_BALANCE, 0, TRADE_BALANCE, "NET PROFIT", 200000000, "ZB", -1) Then Exit Function
                    End If

                    LoadProfitLossAccount = SetPLAccount(pdTble)

                    ' The net percentage keeps the sign of TRADE_BALANCE and is skipped when net
                    ' sales are zero, like the gross percentage.
                    If net_sales <> 0 Then TXT_NP_PERC.Text = (TRADE_BALANCE / net_sales * 100).ToString("0.00")
                End If
            Else
                LoadProfitLossAccount = True
            End If
        Catch ex As Exception
            LoadProfitLossAccount = False
            XtraMessageBox.Show("[LoadProfitLossAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
