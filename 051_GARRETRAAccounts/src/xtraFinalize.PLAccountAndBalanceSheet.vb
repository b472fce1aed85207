' Builds the two-column Profit & Loss and Balance Sheet grids on the finalize form from a table of
' account balances keyed by GRP_NAME, SCHD, ACCOUNT and BAL. LoadBalanceSeet takes the P&L result
' and turns it into a NET PROFIT or NET LOSS row. When the company is not yet finalized it also
' adds a closing stock row, then hands the enlarged table to SetBalanceSheet. SetPLAccount and
' SetBalanceSheet share one layout. A first pass over negative balances fills one column pair from
' its first data row down. A second pass over positive balances rewinds to that row and fills the
' other pair alongside, adding grid rows only when it runs past the end. Each ends with a TOTAL
' row and sets a status picture showing whether the two sides agree, while the header writers
' format group titles on the left or right pair.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Varibles"

#End Region

#Region "Private Function"

    ''' <summary>
    ''' Fills flx_PL and returns True on success; on any exception it shows a message box and
    ''' returns False. Negative balances are listed under INCOME on the right and positive balances
    ''' under EXPENDITURE on the left, always as absolute values.
    ''' </summary>
    Private Function SetPLAccount(ByVal pdTble As DataTable) As Boolean
        SetPLAccount = False

        Dim _Rw As Integer = 0

        Dim _GrpRows() As DataRow
        Dim _CrRows() As DataRow
        Dim _TotAmt As Integer = 0
        ' Created as an empty table rather than Nothing so the Finally block can dispose it even
        ' if an exception occurs before ToTable runs.
        Dim _PGrps As New DataTable
        Dim _TotDr As Double = 0
        Dim _TOTCR As Double = 0
        Dim _rwBegin As Integer = 0, _TotGrp As Integer = 0


        Try

            '_______________________________________________________SET PROFIT & LOSS A/C
            SetComapnyHead(flx_PL, _Rw)

            ' Distinct GRP_NAME/SCHD pairs, in the order of the table's default view, drive both
            ' passes, so each group is visited once per side.
            _PGrps = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")

            Dim _DrTot As Double = 0
            Dim _CrTot As Double = 0

            With flx_PL
                ' The column heading row goes at _Rw as it stands after SetComapnyHead has written
                ' the company heading.
                .Item(_Rw, grdcols.particular1) = "EXPENDITURE" : .Item(_Rw, grdcols.particular2) = "INCOME"
                .Item(_Rw, grdcols.amount1) = "AMOUNT" : .Item(_Rw, grdcols.amount2) = "AMOUNT"
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro


                ' First pass, right-hand column. _rwBegin keeps the index of the first row this
                ' pass adds so the second pass can start the left column level with it.
                For Each _gRw As DataRow In _PGrps.Rows
                    '_______________________________________________________LEDGER ACCOUNTS FOR LOSS
                    _DrTot = 0
                    ' Single quotes are doubled so group names containing an apostrophe stay valid
                    ' in the filter expression. ISNULL(SCHD,'') lets a null schedule match the
                    ' empty string that ToString gives for DBNull. Matching rows come back sorted
                    ' by schedule, then account.
                    _GrpRows = pdTble.Select("GRP_NAME='" & _gRw.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & _gRw.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL<0", "SCHD,ACCOUNT")
                    If _GrpRows.Length > 0 Then
                        _Rw = .Rows.Add.Index
                        If _rwBegin = 0 Then _rwBegin = _Rw
                        ' Ordinary schedules get a header row, one row per account and a subtotal
                        ' row. Schedules BA and AA get no header and no subtotal here.
                        If _gRw.Item("SCHD").ToString.ToUpper <> "BA" And _gRw.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TotGrp += 1

                            WriteCrGroupHeader(flx_PL, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))
                            For i = 0 To _GrpRows.Length - 1
                                _Rw = .Rows.Add.Index
                                WriteCrSide(flx_PL, _Rw, _GrpRows(i), False)
                                _DrTot += Math.Abs(Val(_GrpRows(i).Item("BAL")))
                            Next
                            ' The group sum feeds _CrTot, which is the total printed under the
                            ' right-hand AMOUNT column.
                            _CrTot += _DrTot

                            _Rw = .Rows.Add.Index
                            WriteCrSubTotal(flx_PL, _Rw, _DrTot)
                        Else
                            ' For BA and AA every account is written to the one row just added,
                            ' without moving down, while its amount still counts toward the side
                            ' total.
                            For i = 0 To _GrpRows.Length - 1
                                WriteCrSide(flx_PL, _Rw, _GrpRows(i), False)
                                _DrTot += Math.Abs(Val(_GrpRows(i).Item("BAL")))
                            Next
                            _CrTot += _DrTot
                        End If
                    End If
                Next
                ' Rewinds to the first row the first pass used; if that pass added nothing,
                ' _rwBegin is still 0 and _Rw becomes 0. _rwBegin is then reused as a flag meaning
                ' a left-side group has already been placed.
                _Rw = _rwBegin
                _rwBegin = 0 : _TotGrp = 0

                ' Second pass, left-hand column, fed by positive balances.
                For Each _gRw As DataRow In _PGrps.Rows
                    '_______________________________________________________LEDGER ACCOUNTS FOR PROFIT
                    _TOTCR = 0
                    _CrRows = pdTble.Select("GRP_NAME='" & _gRw.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & _gRw.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")
                    If _CrRows.Length > 0 Then
                        ' The first group writes on the rewound row itself, and every later group
                        ' first moves one row down.
                        If _rwBegin = 1 Then
                            ' Existing rows made by the first pass are reused, and a row is added
                            ' only when _Rw is on the last row. Example: if the right column
                            ' filled rows 3 to 9 and the left needs rows 3 to 12, rows 3 to 9 are
                            ' reused and rows 10 to 12 are added.
                            If _Rw = .Rows.Count - 1 Then
                                _Rw = .Rows.Add.Index
                            Else
                                _Rw += 1
                            End If
                        Else
                            _rwBegin = 1
                        End If
                        If _gRw.Item("SCHD").ToString.ToUpper <> "BA" And _gRw.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TotGrp += 1

                            WriteDrGroupHeader(flx_PL, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))
                            For i = 0 To _CrRows.Length - 1
                                If _Rw = .Rows.Count - 1 Then
                                    _Rw = .Rows.Add.Index
                                Else
                                    _Rw += 1
                                End If
                                WriteDrSide(flx_PL, _Rw, _CrRows(i), False)
                                _TOTCR += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            ' _TotDr accumulates the left-hand total printed under amount1.
                            _TotDr += _TOTCR

                            If _Rw = .Rows.Count - 1 Then
                                _Rw = .Rows.Add.Index
                            Else
                                _Rw += 1
                            End If
                            WriteDrSubTotal(flx_PL, _Rw, _TOTCR)
                        ElseIf _gRw.Item("SCHD").ToString.ToUpper = "BA" Then
                            '_______________________________________________________BALANCE SHEET
                            _TotGrp += 1
                            ' On this side a BA group gets a header and its accounts but no
                            ' subtotal row.
                            WriteDrGroupHeader(flx_PL, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))
                            For i = 0 To _CrRows.Length - 1
                                If _Rw = .Rows.Count - 1 Then
                                    _Rw = .Rows.Add.Index
                                Else
                                    _Rw += 1
                                End If
                                WriteDrSide(flx_PL, _Rw, _CrRows(i), False)
                                _TOTCR += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            _TotDr += _TOTCR
                        Else
                            '_______________________________________________________NET PROFIT A/C
                            '_______________________________________________________LEDGER ACCOUNT FOR PROFIT

                            For i = 0 To _CrRows.Length - 1
                                ' The remaining schedule, AA, writes every account onto the
                                ' current row without advancing.
                                WriteDrSide(flx_PL, _Rw, _CrRows(i), False)
                                _TOTCR += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            _TotDr += _TOTCR
                        End If
                    End If
                Next

                ' The grand total always goes on a new row below everything both passes wrote.
                _Rw = .Rows.Add.Index
                .Item(_Rw, grdcols.particular1) = "TOTAL"
                .Item(_Rw, grdcols.particular2) = "TOTAL"
                .Item(_Rw, grdcols.type) = "GRNDTOTAL"
                .Item(_Rw, grdcols.amount1) = _TotDr.ToString(COMPANY_DESIMALS_FORMAT) : .Item(_Rw, grdcols.amount2) = _CrTot.ToString(COMPANY_DESIMALS_FORMAT)
                ' The totals are compared through Val of the grid's displayed text rather than as
                ' the raw Doubles. Image 0 plus a tooltip flags a mismatch, and image 1 with an
                ' empty tooltip marks the sides as equal.
                If Val(flx_PL.GetDataDisplay(_Rw, grdcols.amount1)) <> Val(flx_PL.GetDataDisplay(_Rw, grdcols.amount2)) Then
                    PIC_PL.Image = IMG_COLL.Images(0) : PIC_PL.ToolTip = "Difference in Profit & Loss Account"
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                Else
                    PIC_PL.Image = IMG_COLL.Images(1) : PIC_PL.ToolTip = ""
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    flx_PL.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                End If

            End With
            SetPLAccount = True
        Catch ex As Exception
            SetPLAccount = False
            XtraMessageBox.Show("[SetPLAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The distinct-groups table is disposed whether building the grid succeeded or failed.
            _PGrps.Dispose()
        End Try


    End Function

    ''' <summary>
    ''' Adds the P&amp;L result to pdTble and builds the balance sheet from it. A negative
    ''' PL_BALANCE becomes a positive amount labelled NET LOSS; otherwise the sign is flipped, so
    ''' PL_BALANCE 500 gives -500 labelled NET PROFIT. In SetBalanceSheet a negative BAL lands under
    ''' LIABILITIES and a positive one under ASSETS. Returns False if an AddNewRow call fails or an
    ''' exception is raised.
    ''' </summary>
    Private Function LoadBalanceSeet(ByVal pdTble As DataTable, ByRef PL_BALANCE As Double) As Boolean
        LoadBalanceSeet = False
        Try
            '_______________________________________________________SET NET PROFIT/LOSS IN BALANCE SHEET
            Dim _BalanceSheet_BS As Double = 0
            Dim _grp As String = ""

            If PL_BALANCE < 0 Then
                _BalanceSheet_BS = Math.Abs(PL_BALANCE)
                _grp = "NET LOSS"
            Else
                _BalanceSheet_BS = (PL_BALANCE * -1)
                _grp = "NET PROFIT"
            End If

            ' The CLOSING STOCK row is added only while the company is not finalized. Its amount
            ' comes from TXT_STOCK through Val, which reads the leading number in the text and
            ' gives 0 if there is none. It is filed under INVENTORIES with schedule BA, so it gets
            ' a group header but no subtotal.
            If Services.IsFinalized(COMPANY_ID, CONN) = False Then
                If AddNewRow(pdTble, -1, "CLOSING STOCK", Val(TXT_STOCK.Text), 0, Val(TXT_STOCK.Text), "INVENTORIES", 100000000, "BA", 0) = False Then Exit Function
                ' The profit/loss row uses schedule AA, so SetBalanceSheet writes it without a
                ' header or subtotal. The two IIf arguments put a negative amount in the second
                ' amount slot and a positive one in the first, leaving the other slot 0.
                If AddNewRow(pdTble, -2, _grp, IIf(_BalanceSheet_BS < 0, 0, _BalanceSheet_BS), IIf(_BalanceSheet_BS < 0, _BalanceSheet_BS, 0), _BalanceSheet_BS, _grp, 200000000, "AA", 1) = False Then Exit Function
                LoadBalanceSeet = SetBalanceSheet(pdTble)
            Else
                ' Once finalized, only the profit/loss row is appended and no closing stock row is
                ' added.
                If AddNewRow(pdTble, -2, _grp, IIf(_BalanceSheet_BS < 0, 0, _BalanceSheet_BS), IIf(_BalanceSheet_BS < 0, _BalanceSheet_BS, 0), _BalanceSheet_BS, _grp, 200000000, "AA", 1) = False Then Exit Function
                LoadBalanceSeet = SetBalanceSheet(pdTble)
            End If
            Exit Function
        Catch ex As Exception
            LoadBalanceSeet = False
            XtraMessageBox.Show("[LoadBalanceSeet]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills flx_BS with the same two-pass layout as SetPLAccount but with the sides swapped.
    ''' Negative balances go under LIABILITIES on the left and positive ones under ASSETS on the
    ''' right, as absolute values, with True passed to the side writers. Returns True on success; on
    ''' an exception it shows a message box and returns False.
    ''' </summary>
    Private Function SetBalanceSheet(ByVal pdTble As DataTable) As Boolean
        SetBalanceSheet = False

        Dim _Rw As Integer = 0

        Dim _GrpRows() As DataRow
        Dim _CrRows() As DataRow
        Dim _TotAmt As Integer = 0
        Dim _BGrps As New DataTable
        Dim _TOTCR As Double = 0
        Dim _TOTDR As Double = 0


        Dim _rwBegin As Integer = 0, _TotGrp As Integer = 0

        Dim i As Integer

        Try
            '_______________________________________________________SET BALANCE SHEET A/C

            SetComapnyHead(flx_BS, _Rw)

            ' Groups include the CLOSING STOCK and NET PROFIT/LOSS rows that LoadBalanceSeet
            ' appended before calling here.
            _BGrps = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")

            Dim _crtot As Double = 0
            Dim _drtot As Double = 0

            With flx_BS
                .Rows.Count = .Rows.Count
                .Item(_Rw, grdcols.particular1) = "LIABILITIES" : .Item(_Rw, grdcols.particular2) = "ASSETS"
                .Item(_Rw, grdcols.amount1) = "AMOUNT" : .Item(_Rw, grdcols.amount2) = "AMOUNT"
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                .GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                For Each _gRw As DataRow In _BGrps.Rows
                    '_______________________________________________________LEDGER ACCOUNTS FOR CREDIT SIDE
                    _crtot = 0
                    ' First pass, left-hand column, fed by negative balances; _rwBegin records
                    ' where it starts so the right column can line up with it.
                    _GrpRows = pdTble.Select("GRP_NAME='" & _gRw.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & _gRw.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL<0", "SCHD,ACCOUNT")
                    If _GrpRows.Length > 0 Then
                        _Rw = .Rows.Add.Index
                        If _rwBegin = 0 Then _rwBegin = _Rw

                        If _gRw.Item("SCHD").ToString.ToUpper <> "BA" And _gRw.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TotGrp += 1
                            '_______________________________________________________BALANCE SHEET GROUP HEADER
                            WriteDrGroupHeader(flx_BS, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))

                            For i = 0 To _GrpRows.Length - 1
                                _Rw = .Rows.Add.Index
                                WriteDrSide(flx_BS, _Rw, _GrpRows(i), True)
                                _crtot += Math.Abs(Val(_GrpRows(i).Item("BAL")))

                            Next
                            ' _crtot sums this group's left-side amounts and feeds _TOTDR, the
                            ' total printed under amount1.
                            _TOTDR += _crtot

                            _Rw = .Rows.Add.Index
                            WriteDrSubTotal(flx_BS, _Rw, _crtot)
                        Else

                            ' For BA and AA all accounts go onto the single row just added, with
                            ' no header or subtotal.
                            For i = 0 To _GrpRows.Length - 1
                                WriteDrSide(flx_BS, _Rw, _GrpRows(i), True)
                                _crtot += Math.Abs(Val(_GrpRows(i).Item("BAL")))

                            Next
                            _TOTDR += _crtot
                        End If
                    End If
                Next

                ' Rewinds for the right column exactly as SetPLAccount does, then reuses _rwBegin
                ' as the first-group flag.
                _Rw = _rwBegin
                _rwBegin = 0 : _TotGrp = 0

                For Each _gRw As DataRow In _BGrps.Rows
                    _drtot = 0
                    _CrRows = pdTble.Select("GRP_NAME='" & _gRw.Item("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & _gRw.Item("SCHD").ToString.Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")
                    If _CrRows.Length > 0 Then
                        ' The first right-side group starts on the rewound row; each later group
                        ' moves one row down.
                        If _rwBegin = 1 Then
                            If _Rw = .Rows.Count - 1 Then
                                _Rw = .Rows.Add.Index
                            Else
                                _Rw += 1
                            End If
                        Else
                            _rwBegin = 1
                        End If

                        If _gRw.Item("SCHD").ToString.ToUpper <> "BA" And _gRw.Item("SCHD").ToString.ToUpper <> "AA" Then
                            _TotGrp += 1
                            WriteCrGroupHeader(flx_BS, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))

                            For i = 0 To _CrRows.Length - 1

                                ' Existing rows are reused until the last row is reached, then
                                ' rows are added, so the ASSETS column can run longer than
                                ' LIABILITIES.
                                If _Rw = .Rows.Count - 1 Then
                                    _Rw = .Rows.Add.Index
                                Else
                                    _Rw += 1
                                End If
                                WriteCrSide(flx_BS, _Rw, _CrRows(i), True)
                                _drtot += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            ' _TOTCR is the right-hand total printed under amount2.
                            _TOTCR += _drtot

                            If _Rw = .Rows.Count - 1 Then
                                _Rw = .Rows.Add.Index
                            Else
                                _Rw += 1
                            End If

                            WriteCrSubTotal(flx_BS, _Rw, _drtot)
                        ElseIf _gRw.Item("SCHD").ToString.ToUpper = "BA" Then
                            ' On the assets side a BA group, such as the closing stock, gets a
                            ' header and its accounts but no subtotal row.
                            _TotGrp += 1
                            WriteCrGroupHeader(flx_BS, _Rw, _gRw.Item("GRP_NAME").ToString, _gRw.Item("SCHD"))
                            For i = 0 To _CrRows.Length - 1
                                If _Rw = .Rows.Count - 1 Then
                                    _Rw = .Rows.Add.Index
                                Else
                                    _Rw += 1
                                End If
                                WriteCrSide(flx_BS, _Rw, _CrRows(i), True)
                                _drtot += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            _TOTCR += _drtot
                        Else

                            ' The AA group, such as a NET LOSS row from LoadBalanceSeet, is
                            ' written onto the current row without advancing.
                            For i = 0 To _CrRows.Length - 1
                                WriteCrSide(flx_BS, _Rw, _CrRows(i), True)
                                _drtot += Math.Abs(Val(_CrRows(i).Item("BAL")))
                            Next
                            _TOTCR += _drtot
                        End If
                    End If
                Next

                _Rw = .Rows.Add.Index
                .Item(_Rw, grdcols.particular1) = "TOTAL"
                .Item(_Rw, grdcols.particular2) = "TOTAL"
                .Item(_Rw, grdcols.amount1) = _TOTDR.ToString(COMPANY_DESIMALS_FORMAT) : .Item(_Rw, grdcols.amount2) = _TOTCR.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(_Rw, grdcols.type) = "GRNDTOTAL"
                ' Same balance check as the P&L grid, driving PIC_BS instead of PIC_PL.
                If Val(flx_BS.GetDataDisplay(_Rw, grdcols.amount1)) <> Val(flx_BS.GetDataDisplay(_Rw, grdcols.amount2)) Then
                    PIC_BS.Image = IMG_COLL.Images(0) : PIC_BS.ToolTip = "Difference in Balance Sheet"
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                Else
                    PIC_BS.Image = IMG_COLL.Images(1) : PIC_BS.ToolTip = ""
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 11, System.Drawing.FontStyle.Bold)
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                    flx_BS.GetCellRange(_Rw, 0, _Rw, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                End If
            End With
            Return True
        Catch ex As Exception
            SetBalanceSheet = False
            XtraMessageBox.Show("[SetBalanceSheet]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The distinct-groups table is disposed on both the success and failure paths.
            _BGrps.Dispose()
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Writes a group title into the left column pair, for example schedule "3" and group "Fixed
    ''' Assets" give "SCHEDULE 3 : FIXED ASSETS". It puts a single space in amount1 and styles every
    ''' column from particular1 to amount1. pRow is not changed despite being ByRef. Errors are
    ''' shown in a message box and not rethrown, so the caller carries on.
    ''' </summary>
    Private Sub WriteDrGroupHeader(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pGroupName As String, ByVal pSchedule As String)
        Try
            With pFlx
                .Item(pRow, grdcols.particular1) = "SCHEDULE " & pSchedule & " : " & pGroupName.ToUpper
                .Item(pRow, grdcols.amount1) = " "
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.BackColor = Color.Silver
                ' The type column belongs to the whole row, so a header on either side tags the
                ' row as GRPHEADER, replacing any earlier value.
                .Item(pRow, grdcols.type) = "GRPHEADER"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[WriteDrGroupHeader]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same as WriteDrGroupHeader but on the right pair, particular2 and amount2, still tagging the
    ''' shared type column.
    ''' </summary>
    Private Sub WriteCrGroupHeader(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pGroupName As String, ByVal pSchedule As String)
        Try
            With pFlx
                .Item(pRow, grdcols.particular2) = "SCHEDULE " & pSchedule & " : " & pGroupName.ToUpper
                .Item(pRow, grdcols.amount2) = " "
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.BackColor = Color.Silver
                .Item(pRow, grdcols.type) = "GRPHEADER"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[WriteCrGroupHeader]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
