' Loads a saved sale bill back into the form for editing, using the bill's transaction ID and the
' shared connection conn to fetch a DataSet from Services for each part. The master loader fills
' the header text boxes and the flx_Misc and flx_Misc_Defalt grids, and sets module fields such as
' _mnuType, _mnuMasterAcID and NET_AMOUNT. It then reserves the bill for editing and pulls
' balances and the broker. The line-item and add/less loaders rebuild flx_Entry and flx_AddLess by
' matching DataTable column names to grid column names. CheckALRates separately scans the add/less
' grid and reports the first row whose rate is missing.
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#Region "Flex's Column Structure"
#End Region

#End Region

#Region "Load Sale Bill"

#Region "Load Sale Bill Master"
    ''' <summary>
    ''' Returns True only when at least one row comes back. Each row overwrites every field, so with
    ''' several rows the last one wins, and the reservation, balance and broker calls run once per
    ''' row. The query uses the current _mnuType, which is then replaced by the row's MenuType.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Dim ds As New DataSet
        ds = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dtRow As DataRow
        Try
            For Each dtRow In dt.Rows
                ' Null columns fall back to 0 for IDs and numbers and to "" for text. IIf
                ' evaluates both branches, but both only read the same row field.
                txt_VucherNo.Text = IIf(IsDBNull(dtRow("VoucherNo")), 0, dtRow("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(dtRow("MnuAcName")), "", dtRow("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(dtRow("mnuAcTransID")), 0, dtRow("mnuAcTransID"))
                ' The module-level copies are what the first ShowCurrentBalances call below uses.
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf(IsDBNull(dtRow("MenuType")), 0, dtRow("MenuType"))
                txt_Account.Text = IIf(IsDBNull(dtRow("AcName")), "", dtRow("AcName"))
                txt_Account.Tag = IIf(IsDBNull(dtRow("AcTrnasID")), 0, dtRow("AcTrnasID"))
                txt_Bill.Text = IIf(IsDBNull(dtRow("Bill")), "", dtRow("Bill"))
                txt_Bill.Tag = IIf(IsDBNull(dtRow("TrnasID")), 0, dtRow("TrnasID"))
                txt_Challan.Text = IIf(IsDBNull(dtRow("Challn")), "", dtRow("Challn"))
                txtmsk_Date.Text = IIf(IsDBNull(dtRow("BillDate")), "", dtRow("BillDate"))
                txtmsk_chDate.Text = IIf(IsDBNull(dtRow("chdt")), "", dtRow("chdt"))
                flx_Misc(0, 7) = IIf(IsDBNull(dtRow("TrnsName")), "", dtRow("TrnsName"))
                flx_Misc_Defalt(1, 1) = IIf(IsDBNull(dtRow("HasteDesc")), "", dtRow("HasteDesc"))
                flx_Misc(0, 1) = IIf(IsDBNull(dtRow("LRNumber")), 0, dtRow("LRNumber"))
                flx_Misc(0, 3) = IIf(IsDBNull(dtRow("LRDate")), "", dtRow("LRDate"))
                flx_Misc(0, 5) = IIf(IsDBNull(dtRow("CaseNo")), "", dtRow("CaseNo"))
                flx_Misc(1, 5) = IIf(IsDBNull(dtRow("NoOfCases")), 0, dtRow("NoOfCases"))
                flx_Misc(1, 1) = IIf(IsDBNull(dtRow("Weight")), "", dtRow("Weight"))
                flx_Misc(1, 3) = IIf(IsDBNull(dtRow("Freight")), "", dtRow("Freight"))
                flx_Misc(1, 7) = IIf(IsDBNull(dtRow("Destination")), "", dtRow("Destination"))
                flx_Misc_Defalt(2, 1) = IIf(IsDBNull(dtRow("Dhara")), "", dtRow("Dhara"))
                flx_Misc_Defalt(3, 1) = IIf(IsDBNull(dtRow("PayDays")), "", dtRow("PayDays"))
                flx_Misc_Defalt(5, 1) = IIf(IsDBNull(dtRow("Remarks")), "", dtRow("Remarks"))
                flx_Misc_Defalt(4, 1) = IIf(IsDBNull(dtRow("DeliveryAC")), "", dtRow("DeliveryAC"))
                txt_delivery.Tag = IIf(IsDBNull(dtRow("DeliveryID")), 0, dtRow("DeliveryID"))
                ' Formatting with "#0.00" rounds to two decimals before display, e.g. 1234.567
                ' shows as "Amount : 1234.57".
                lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(dtRow("NetAmount")), 0, dtRow("NetAmount"))), "#0.00")
                ' Format followed by Val stores the rounded number, so NET_AMOUNT equals the
                ' displayed figure (1234.57 in the example above).
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dtRow("NetAmount")), 0, dtRow("NetAmount"))), "#0.00"))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dtRow("ActualNetAmount")), 0, dtRow("ActualNetAmount"))), "#0.00"))
                LoadBillMaster = True
                ' Me.Tag keeps whatever AddEditModeResevation returns for this bill, machine,
                ' serial, user, menu type and company.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)
                Me.Text = "Edit Design-wise Sale Bill " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' Balances are shown first for the main account with False, then for the party
                ' account in txt_Account.Tag with True.
                ShowCurrentBalances(_mnuMasterAcID, False)
                ShowCurrentBalances(txt_Account.Tag, True)
                GetBillBroker(txt_Bill.Tag)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ds.Dispose()
            dt.Dispose()
            dtRow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Expects at least seven ";"-separated parts. Part 1 is the broker name shown in
    ''' flx_Misc_Defalt, and parts 2 to 5 plus a space and part 6 are joined into the grid's Tag.
    ''' Fewer parts raise an index error, which is caught and reported.
    ''' </summary>
    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        Dim str() As String
        str = Services.GetBrokerOfABill(BillTransID, conn).Split(";")
        Try
            flx_Misc_Defalt(0, 1) = str(1)
            flx_Misc_Defalt.Tag = str(2) & str(3) & str(4) & str(5) & " " & str(6)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillBroker")
        End Try
    End Sub

#End Region

#Region "Load Sale Bill Transactions"

    ''' <summary>
    ''' Clears flx_Entry down to its header row, then adds one grid row per data row. Each column is
    ''' copied only when the grid has a column of the same name, ignoring case; other columns are
    ''' skipped. Redraw stays off during the fill so the grid does not repaint for each cell.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Dim ds As New DataSet
        ds = Services.LoadBillTransactions(BillTransID, conn, "")
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dtRow As DataRow
        Dim dtColumn As DataColumn
        Dim m As Integer = 0
        Dim n As Integer = 0
        Try
            ShowProcess(True, "Loading Bill Transaction")
            With flx_Entry
                .Redraw = False
                .Rows.Count = 1
                Dim r As Integer
                For Each dtRow In dt.Rows
                    .Rows.Add()
                    m += 1
                    For Each dtColumn In dt.Columns
                        n = CompareEPTColumns(flx_Entry, dtColumn.ColumnName)
                        If n >= 0 Then
                            If dtColumn.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' Serial numbers are zero-padded to two digits and given a
                                ' trailing dot, e.g. 7 becomes "07." and 12 becomes "12.". A null
                                ' becomes 0.
                                .Item(m, n) = If(IsDBNull(dtRow(dtColumn.ColumnName)), CObj(0), CObj(If(dtRow(dtColumn.ColumnName) < 10, "0" & dtRow(dtColumn.ColumnName) & ".", dtRow(dtColumn.ColumnName) & ".")))
                            Else
                                .Item(m, n) = IIf(IsDBNull(dtRow(dtColumn.ColumnName)), 0, dtRow(dtColumn.ColumnName))
                            End If
                        End If
                    Next
                Next
                ' Redraw is turned back on before the per-row recalculation, which runs over every
                ' data row from 1 to the last row.
                .Redraw = True
                For r = 1 To .Rows.Count - 1
                    EvaluatateFormulaAndTotals(r)
                Next
                LoadBillTransactions = True
            End With
        Catch ex As Exception
            ' Restores painting when the fill fails, so the grid is not left frozen.
            flx_Entry.Redraw = True
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ds.Dispose()
            dt.Dispose()
            dtRow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Linear, case-insensitive search over the grid's column names. It returns the index of the
    ''' first match, e.g. "amount" finds a column named "Amount", and -1 when nothing matches.
    ''' Callers use -1 to skip that data column.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1
        Try
            With FlxGrd
                For intCol As Integer = 0 To FlxGrd.Cols.Count - 1
                    If ColumnName.ToUpper = FlxGrd.Cols(intCol).Name.ToUpper Then
                        CompareEPTColumns = intCol
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
    End Function
#End Region

#Region "Load Bill Add-Less Detail"
    ''' <summary>
    ''' An empty result still counts as success: the grid is cut back to its header row and True is
    ''' returned. Otherwise each row is copied as in LoadBillTransactions, with special handling for
    ''' serial number, posting flag, output amount, behavior and amount.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False
        Dim ds As New DataSet
        ds = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dtRow As DataRow
        Dim dtColumn As DataColumn
        Dim m As Integer = 0
        Dim n As Integer = 0
        Dim cellRange As C1.Win.C1FlexGrid.CellRange
        Try
            If dt.Rows.Count > 0 Then
                Dim str() As String
                With flx_AddLess
                    .Redraw = False
                    .Rows.Count = 1
                    For Each dtRow In dt.Rows
                        ' The first ";"-part of Expression decides, in the Behavior branch,
                        ' whether the OnAmount cell is shaded. A null Expression gives "" and so
                        ' counts as not "OnAmount".
                        str = dtRow("Expression").ToString.Split(";")
                        .Rows.Add()
                        m += 1
                        For Each dtColumn In dt.Columns
                            n = CompareEPTColumns(flx_AddLess, dtColumn.ColumnName)
                            If n >= 0 Then
                                If dtColumn.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    .Item(m, n) = If(IsDBNull(dtRow(dtColumn.ColumnName)), CObj(0), CObj(If(dtRow(dtColumn.ColumnName) < 10, "0" & dtRow(dtColumn.ColumnName) & ".", dtRow(dtColumn.ColumnName) & ".")))
                                ElseIf dtColumn.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' "1" shows a ticked box and "-1" removes the checkbox
                                    ' entirely and shades the cell. Any other value shows an empty
                                    ' box.
                                    If dtRow(dtColumn.ColumnName) = "1" Then
                                        flx_AddLess.SetCellCheck(m, n, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf dtRow(dtColumn.ColumnName) = "-1" Then
                                        flx_AddLess.SetCellCheck(m, n, C1.Win.C1FlexGrid.CheckEnum.None)
                                        cellRange = .GetCellRange(m, n)
                                        cellRange.StyleNew.BackColor = _bckColor
                                    Else
                                        flx_AddLess.SetCellCheck(m, n, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf dtColumn.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    ' Output amounts are always shaded with _bckColor.
                                    .Item(m, n) = IIf(IsDBNull(dtRow(dtColumn.ColumnName)), 0, dtRow(dtColumn.ColumnName))
                                    cellRange = .GetCellRange(m, n)
                                    cellRange.StyleNew.BackColor = _bckColor
                                ElseIf dtColumn.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(m, n) = IIf(IsDBNull(dtRow(dtColumn.ColumnName)), "", dtRow(dtColumn.ColumnName))
                                    ' The OnAmount cell of this row is shaded unless the
                                    ' expression starts with "OnAmount", compared ignoring case.
                                    If str(0).ToUpper <> "OnAmount".ToUpper Then
                                        cellRange = .GetCellRange(m, flxALCols.OnAmount)
                                        cellRange.StyleNew.BackColor = _bckColor
                                    End If
                                ElseIf dtColumn.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' Amounts are shown to three decimals, e.g. 5 becomes "5.000",
                                    ' and null becomes "0.000".
                                    .Item(m, n) = Format(Val(IIf(IsDBNull(dtRow(dtColumn.ColumnName)), 0, dtRow(dtColumn.ColumnName))), "0.000")
                                    cellRange = .GetCellRange(m, n)
                                    cellRange.StyleNew.BackColor = _bckColor
                                Else
                                    .Item(m, n) = IIf(IsDBNull(dtRow(dtColumn.ColumnName)), 0, dtRow(dtColumn.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    LoadBillAddLessTrasactions = True
                End With
            Else
                With flx_AddLess
                    .Rows.Count = 1
                    LoadBillAddLessTrasactions = True
                End With
            End If
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            ' Runs on every path, so the grid repaints even after an error or an empty result.
            flx_AddLess.Redraw = True
            cellRange = Nothing
            ds.Dispose()
            dt.Dispose()
            dtRow = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the grid row index of the first row that has a TransID above zero but a RateAmount
    ''' of zero or less. Non-numeric text counts as zero through Val. It warns once and stops at
    ''' that row. Row 0 is the header, so 0 means every row passed; e.g. row 3 with TransID 12 and
    ''' an empty rate returns 3.
    ''' </summary>
    Private Function CheckALRates() As Integer
        'Check Add-Less Amount if any ROW ID exist Then AMOUNT must be available other Save process will be break..
        CheckALRates = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For intRow As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(intRow, flxALCols.TransID)) > 0 Then
                        If Val(.Item(intRow, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            CheckALRates = intRow
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckALRates")
        Finally
            ' The wait cursor is reset here so it is restored even when the scan throws.
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

End Class
