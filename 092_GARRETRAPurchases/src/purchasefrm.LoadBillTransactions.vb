' Loads a saved bill into the purchase form's two grids: item rows go into flx_Entry and add/less
' charge rows into flx_AddLess. Each result column is matched to a grid column by case-insensitive
' name through CompareEPTColumns, and unmatched columns are ignored. After the item grid is
' filled, every row is recalculated with EvaluatateFormulaAndTotals. CheckALRates and
' ValidateEntries then read the filled grids to check add/less rates, invoice details, GST rates
' and job challan numbers, showing a message for the first problem found.
Imports GARRETRA.Common.Utility
Imports GARRETRA.Printing
Imports GARRETRA.Sales
Imports GARRETRA.Common.MySFileProperty
Imports GARRETRA.Common.enmOtherVoucherType
Imports GARRETRA.Options
Imports GARRETRA.Common
Imports GARRETRA.Common.Validator
Imports GARRETRA.Common.MySFileProperty.DataBase_Tables
Imports GARRETRA.Listers.Product
Imports GARRETRA.Common.PurchaseModeEn
Imports sysmanage
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills flx_Entry with the bill's item rows and returns True only when loading and
    ''' recalculating all rows finish without an exception.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Dim TrnsDS As New DataSet
        ' Only the first table of the returned set is read, and each of its rows becomes one grid
        ' row.
        TrnsDS = Services.LoadBillTransactions(BillTransID, conn, "")
        Dim MasterDt As New DataTable
        MasterDt = TrnsDS.Tables(0)
        Dim fRow As DataRow
        Dim fclm As DataColumn
        Dim rw As Int32 = 0
        Dim ColID As Integer = 0

        Try
            ShowProcess(True, "Loading Bill Transaction")
            With flx_Entry
                .Redraw = False

                ' Setting the count to 1 keeps the header row and drops any rows from an earlier
                ' load, so data rows start at index 1.
                .Rows.Count = 1
                For Each fRow In MasterDt.Rows
                    .Rows.Add()
                    rw = rw + 1
                    For Each fclm In MasterDt.Columns
                        ' A column with no matching grid column returns -1 and its value is
                        ' skipped.
                        ColID = CompareEPTColumns(flx_Entry, fclm.ColumnName)
                        If ColID >= 0 Then
                            If fclm.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' The serial number is padded and given a trailing dot, so 7
                                ' becomes "07." and 12 becomes "12.". A null value becomes 0.
                                .Item(rw, ColID) = If(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, IIf(fRow.Item(fclm.ColumnName) < 10, "0" & fRow.Item(fclm.ColumnName) & ".", fRow.Item(fclm.ColumnName) & "."))
                            ElseIf IsDate(fRow.Item(fclm.ColumnName)) = True Then
                                ' Any value that parses as a date is cut to its first ten
                                ' characters. Because this test comes before the QTY, PCS and RATE
                                ' branches, those branches only run for values that are not read
                                ' as dates.
                                .Item(rw, ColID) = Mid(fRow.Item(fclm.ColumnName), 1, 10)

                            ElseIf fclm.ColumnName.ToUpper = "QTY".ToUpper Then
                                ' The loaded quantity is written twice: once into the hidden-name
                                ' XQTY column and once into the visible quantity column. The same
                                ' pattern is used for PCS and RATE below.
                                .Item(rw, "XQTY") = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                                .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))

                            ElseIf fclm.ColumnName.ToUpper = "PCS".ToUpper Then
                                .Item(rw, "XPCS") = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                                .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))

                            ElseIf fclm.ColumnName.ToUpper = "RATE".ToUpper Then
                                .Item(rw, "XRATE") = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                                .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                            Else
                                ' Any other matched column takes the raw value, and null becomes
                                ' 0.
                                .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                            End If
                        End If
                    Next
                    ' A row whose item code is empty or not positive is coloured red across all
                    ' columns, and every other row is coloured black.
                    If Val(.GetDataDisplay(rw, "ITEMCODE")) <= 0 Then .GetCellRange(rw, 0, rw, .Cols.Count - 1).StyleNew.ForeColor = Drawing.Color.Red Else .GetCellRange(rw, 0, rw, .Cols.Count - 1).StyleNew.ForeColor = Drawing.Color.Black
                Next
                ' Drawing is switched back on before the per-row recalculation.
                .Redraw = True

                Dim i As Integer
                For i = 1 To .Rows.Count - 1
                    ' Each data row is recalculated in turn, starting after the header row.
                    EvaluatateFormulaAndTotals(i)
                Next

                LoadBillTransactions = True
            End With
        Catch ex As Exception
            ' When an exception occurs, the message is passed to Exceptions and the function keeps
            ' its initial False result.
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            TrnsDS.Dispose() : MasterDt.Dispose() : fRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Scans the grid's columns in order and returns the index of the first column whose name
    ''' matches ColumnName, ignoring case. It returns -1 when nothing matches.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1
        Try
            With FlxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(i).Name.ToUpper Then
                        CompareEPTColumns = i : Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try
    End Function

    ''' <summary>
    ''' Fills flx_AddLess with the bill's add/less rows. An empty result clears the grid to its
    ''' header row and still returns True.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False
        Dim AddLessDS As New DataSet
        AddLessDS = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)
        Dim MasterDt As New DataTable
        MasterDt = AddLessDS.Tables(0)
        Dim fRow As DataRow
        Dim fclm As DataColumn
        Dim rw As Int32 = 0
        Dim ColID As Integer = 0
        Dim ExpressionArr() As String
        Try
            If MasterDt.Rows.Count > 0 Then
                With flx_AddLess
                    .Redraw = False

                    .Rows.Count = 1
                    For Each fRow In MasterDt.Rows
                        ' The row's Expression text is split on semicolons. Only its first part is
                        ' used below, where it is compared with "OnAmount".
                        ExpressionArr = fRow.Item("Expression").ToString.Split(";")
                        .Rows.Add()
                        rw = rw + 1
                        For Each fclm In MasterDt.Columns
                            ColID = CompareEPTColumns(flx_AddLess, fclm.ColumnName)
                            If ColID >= 0 Then
                                If fclm.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' Serial numbers use the same padding as the item grid, so 3
                                    ' becomes "03.".
                                    .Item(rw, ColID) = If(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, IIf(fRow.Item(fclm.ColumnName) < 10, "0" & fRow.Item(fclm.ColumnName) & ".", fRow.Item(fclm.ColumnName) & "."))
                                ElseIf fclm.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' The PostInAccount value sets the check box: "1" means
                                    ' checked, "-1" means no check box and a shaded cell, and
                                    ' anything else means unchecked.
                                    If fRow.Item(fclm.ColumnName) = "1" Then
                                        .SetCellCheck(rw, ColID, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf fRow.Item(fclm.ColumnName) = "-1" Then
                                        .SetCellCheck(rw, ColID, C1.Win.C1FlexGrid.CheckEnum.None)

                                        Dim Cr As C1.Win.C1FlexGrid.CellRange
                                        Cr = .GetCellRange(rw, ColID)
                                        Cr.StyleNew.BackColor = _bckColor

                                    Else
                                        .SetCellCheck(rw, ColID, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf fclm.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    ' The output amount is loaded, and its cell is given the
                                    ' shaded background.
                                    .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))

                                    Dim Cr As C1.Win.C1FlexGrid.CellRange
                                    Cr = .GetCellRange(rw, ColID)
                                    Cr.StyleNew.BackColor = _bckColor

                                ElseIf fclm.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, "", fRow.Item(fclm.ColumnName))

                                    ' When the expression does not start with OnAmount, the
                                    ' OnAmount cell of this row is shaded.
                                    If ExpressionArr(0).ToUpper <> "OnAmount".ToUpper Then
                                        Dim Cr As C1.Win.C1FlexGrid.CellRange
                                        Cr = .GetCellRange(rw, flxALCols.OnAmount)
                                        Cr.StyleNew.BackColor = _bckColor
                                    End If

                                    ' A behaviour of "tds", compared without regard to case, also
                                    ' shades this row's PostInAC cell.
                                    If fRow.Item(fclm.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                        Dim Cr As C1.Win.C1FlexGrid.CellRange
                                        Cr = .GetCellRange(rw, flxALCols.PostInAC)
                                        Cr.StyleNew.BackColor = _bckColor
                                    End If

                                ElseIf fclm.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount is shown with three decimals, so 12.5 becomes
                                    ' "12.500" and a null amount becomes "0.000".
                                    .Item(rw, ColID) = Format(Val((IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName)))), "0.000")

                                    Dim Cr As C1.Win.C1FlexGrid.CellRange
                                    Cr = .GetCellRange(rw, ColID)
                                    Cr.StyleNew.BackColor = _bckColor

                                Else
                                    .Item(rw, ColID) = IIf(IsDBNull(fRow.Item(fclm.ColumnName)) = True, 0, fRow.Item(fclm.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .Redraw = True
                    LoadBillAddLessTrasactions = True
                End With
            Else
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If

        Catch ex As Exception
            ' Any exception makes the function return False after the error is reported.
            LoadBillAddLessTrasactions = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            Dim Cr As C1.Win.C1FlexGrid.CellRange
            Cr = Nothing
            AddLessDS.Dispose() : MasterDt.Dispose() : fRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the grid row of the first add/less line that has a TransID above zero but a rate or
    ''' amount of zero or less. It returns 0 when every such line is valid; since row 0 is the
    ''' header, 0 can mean "no problem".
    ''' </summary>
    Private Function CheckALRates() As Integer
        CheckALRates = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(i, flxALCols.TransID)) > 0 Then
                        If Val(.Item(i, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            CheckALRates = i
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckALRates")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Function ValidateEntries() As Boolean
        ValidateEntries = True

        ' The invoice-level checks run first, using the account tags, net amount, voucher number,
        ' bill number, date and menu type.
        ValidateEntries = _ComnFunc.ValidateInvoice(_CompanyID, Val(txt_MainAc.Tag), Val(txt_Account.Tag), _
                                              NET_AMOUNT, Val(txt_VucherNo.Text), txt_Bill.Text, txtmsk_Date.Text, _
                                              _mnuType, True, False, CInt(txt_Bill.Tag), conn)

        If ValidateEntries = True Then
            ' GST rates are checked only if the invoice checks passed. The last argument is True
            ' only when the CO_BARCD_ON_BUNDLE option equals "1".
            ValidateEntries = _ComnFunc.ValidateGSTRates(Me.flx_Entry, Me.flx_AddLess, _CompanyID, Val(txt_Account.Tag), conn, "", APP_OPTIONS.CO_BARCD_ON_BUNDLE = "1")
        End If

        ' The job challan check runs only when the item grid has a JOBCHNO column, and only if the
        ' earlier checks passed.
        If SearchColumns("JOBCHNO") Then
            If ValidateEntries = True Then
                With Me.flx_Entry
                    For RowNmbr As Integer = 1 To .Rows.Count - 1
                        ' Only rows with a positive item code must carry a job challan number. The
                        ' first blank number shows a message and fails validation.
                        If Val(.GetDataDisplay(RowNmbr, .Cols("ITEMCODE").Index)) > 0 Then
                            If .GetDataDisplay(RowNmbr, .Cols("JOBCHNO").Index).Trim.Length = 0 Then
                                MessageBox.Show("Invalid Job challan number", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ValidateEntries = False
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If
        End If

    End Function
End Class
