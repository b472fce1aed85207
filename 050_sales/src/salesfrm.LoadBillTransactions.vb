' Loads a saved sales bill into the form's grids and checks the entries before saving.
' LoadBillTransactions and LoadBillAddLessTrasactions each take the first table of a dataset from
' Services and match every result column to a grid column by name through CompareEPTColumns.
' Matched values are written cell by cell, with DBNull turned into 0 or an empty string. Both
' loaders first cut their grid back to the header row and pause redrawing while they fill it.
' Other methods set form-level state (PACK_RATE, _BILLID, flx_Misc_Defalt.Tag, DTBLE_DSUBLIST,
' CANCEL_BILL) and report errors through Exceptions under a method label.
Imports GARRETRA.Messaging.Core
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports GARRETRA.Browser

Imports C1.Win.C1FlexGrid

Imports EPTEngineEv
Imports EPTEngineEv.Engine

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the pack rate of the account whose TrnasID is acid. PACK_RATE changes only when a row
    ''' comes back, so an unknown account leaves the previous rate in place.
    ''' </summary>
    Private Sub SetPachRate(ByVal acid As Integer)

        Dim sqlstring = "select packrate from  accountmaster where (TrnasID=" & acid & ");"
        Dim dt As New DataTable
        Try
            dt = _ComnFunc.GetData(sqlstring, conn, False)
            If dt.Rows.Count > 0 Then
                PACK_RATE = Val(dt.Rows(0)("packrate"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Services returns the broker as one ';'-separated string. Fields 2 to 5 are joined with no
    ''' separator, then a space and field 6 are added, and the result is stored in
    ''' flx_Misc_Defalt.Tag.
    ''' </summary>
    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        ' The Services call is outside the Try, so its own exceptions reach the caller. Only an
        ' index error from a short string (fewer than seven fields) is caught, and then Tag stays
        ' unchanged.
        Dim Txt As String() = Services.GetBrokerOfABill(BillTransID, conn).Split(";")
        Try

            flx_Misc_Defalt.Tag = Txt(2) & Txt(3) & Txt(4) & Txt(5) & " " & Txt(6)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillBroker")
        End Try
    End Sub

    ''' <summary>
    ''' Fills flx_Entry with the bill's item lines. It returns True only after every row has been
    ''' loaded without an exception.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Dim ds As DataSet = New DataSet
        ds = Services.LoadBillTransactions(BillTransID, conn, "")

        Dim dt As DataTable = New DataTable
        dt = ds.Tables(0)
        Dim ldrow As DataRow
        Dim ldcolumn As DataColumn

        Dim rowIndex As Integer = 0
        Dim mIndex As Integer = 0

        Try
            ShowProcess(True, "Loading Bill Transaction")
            'Bind Lines Data
            With flx_Entry
                .Redraw = False
                ' Keeping only the header row drops any lines already shown, so loading a second
                ' bill replaces the first instead of adding to it.
                .Rows.Count = 1

                For Each ldrow In dt.Rows
                    .Rows.Add()
                    rowIndex += 1

                    For Each ldcolumn In dt.Columns

                        'GRID COLUMNS
                        mIndex = CompareEPTColumns(flx_Entry, ldcolumn.ColumnName)
                        ' A result column with no grid column of the same name gives -1 and is
                        ' skipped.
                        If mIndex >= 0 Then
                            If ldcolumn.ColumnName.ToUpper = "SrNo".ToUpper Then

                                ' Serial numbers are padded to two digits and given a trailing
                                ' dot: 7 becomes "07." and 12 becomes "12.". A null serial becomes
                                ' 0 with no dot.
                                .Item(rowIndex, mIndex) = If(IsDBNull(ldrow(ldcolumn.ColumnName)), CObj(0), IIf(ldrow(ldcolumn.ColumnName) < 10, "0" & ldrow(ldcolumn.ColumnName) & ".", ldrow(ldcolumn.ColumnName) & "."))
                            ElseIf IsDate(ldrow(ldcolumn.ColumnName)) Then
                                ' Any value that reads as a date keeps only the first ten
                                ' characters of its text form, which drops a time part that
                                ' follows the date.
                                .Item(rowIndex, mIndex) = Mid(ldrow(ldcolumn.ColumnName), 1, 10)
                            ElseIf ldcolumn.ColumnName.ToUpper = "QTY".ToUpper Then
                                ' The loaded quantity is also copied into the XQTY column, so the
                                ' row keeps the value as it came from the database next to the QTY
                                ' cell. PCS and RATE below are handled the same way.
                                .Item(rowIndex, "XQTY") = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                                .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                            ElseIf ldcolumn.ColumnName.ToUpper = "PCS".ToUpper Then
                                .Item(rowIndex, "XPCS") = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                                .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                            ElseIf ldcolumn.ColumnName.ToUpper = "RATE".ToUpper Then
                                .Item(rowIndex, "XRATE") = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                                .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                            Else

                                .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                            End If
                        End If
                    Next

                    ' Rows whose ITEMCODE shows as zero, blank or non-numeric are drawn in red
                    ' across every column, column 0 included.
                    If Val(.GetDataDisplay(rowIndex, "ITEMCODE")) <= 0 Then
                        .GetCellRange(rowIndex, 0, rowIndex, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                    End If

                    ' This is overwritten on each row, so _BILLID ends up holding the last row's
                    ' PUR_BILL_ID. With no rows it keeps its earlier value.
                    _BILLID = IIf(IsDBNull(ldrow("PUR_BILL_ID")), 0, ldrow("PUR_BILL_ID"))
                Next

                .Redraw = True
                LoadBillTransactions = True 'Loaded Successfully
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            ' Redraw is switched on again here so the grid repaints even when the load failed
            ' partway.
            flx_Entry.Redraw = True
            ds.Dispose()
            dt.Dispose()
            ldrow = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Colours row mrow red from column 1 when trnsid appears in BTRANS_TRANS_IDS. Entries are
    ''' compared as exact strings and are not trimmed: in "12;15;" the ID "15" matches, but " 15"
    ''' would not. Exceptions are silently ignored.
    ''' </summary>
    Private Sub HeighlightItems(ByVal trnsid As String, ByVal mrow As Integer)
        Try
            If BTRANS_TRANS_IDS.Trim.Length > 0 Then
                If BTRANS_TRANS_IDS.Contains(";") = True Then

                    Dim TXTSPLITE As String() = BTRANS_TRANS_IDS.Split(";")

                    For JIX As Integer = 0 To TXTSPLITE.Length - 1
                        If TXTSPLITE(JIX).Trim.Length > 0 Then
                            If TXTSPLITE(JIX) = trnsid Then
                                flx_Entry.GetCellRange(mrow, 1, mrow, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
                                Exit For
                            End If
                        End If
                    Next

                Else
                    ' With a single ID and no ';', row mrow is coloured when that ID equals
                    ' trnsid.
                    For cntr As Integer = 1 To flx_Entry.Rows.Count - 1
                        If BTRANS_TRANS_IDS = trnsid Then
                            flx_Entry.GetCellRange(mrow, 1, mrow, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Linear, case-insensitive search of the grid's column names. It returns the first matching
    ''' index, so "qty" finds a column named "QTY", or -1 when nothing matches.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1

        Try
            With FlxGrd
                For mIndex As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(mIndex).Name.ToUpper Then CompareEPTColumns = mIndex : Exit For
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds DTBLE_DSUBLIST from the btransub rows of one bill, ordered by ITEM_ROW and then
    ''' SRNO.
    ''' </summary>
    Private Sub LoadSubLists(ByVal pbillid As Integer)
        Dim sqlstring As String = "SELECT * FROM btransub WHERE BILLID=" & pbillid & " ORDER BY ITEM_ROW,SRNO;"
        Dim Dr As DataRow
        Try
            ' The table is cleared before the query runs, so a failed query leaves it empty or
            ' only partly filled.
            DTBLE_DSUBLIST.Clear()

            For Each lrow As DataRow In Services.ExecuteQuery(sqlstring, conn).Tables(0).Rows
                Dr = DTBLE_DSUBLIST.NewRow
                Dr("SRNO") = lrow("SRNO")
                Dr("PCS") = lrow("PCS")
                Dr("QTY") = lrow("QTY")
                ' The source ITEM_ROW value is kept in the TAKA column of the sub-list.
                Dr("TAKA") = lrow("ITEM_ROW")
                DTBLE_DSUBLIST.Rows.Add(Dr)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSubLists")

        Finally
            Dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills flx_AddLess with the bill's add/less charge lines for the current company. Unlike the
    ''' item loader, an empty result still counts as success.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False
        Dim ds As DataSet = New DataSet

        ds = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn)

        Dim dt As DataTable = New DataTable
        dt = ds.Tables(0)
        Dim ldrow As DataRow
        Dim ldcolumn As DataColumn

        Dim rowIndex As Integer = 0
        Dim mIndex As Integer = 0

        Dim _CellRange As CellRange
        Dim records() As String
        Try
            If dt.Rows.Count > 0 Then
                'Bind Lines Data
                With flx_AddLess
                    .Redraw = False
                    .Rows.Count = 1

                    For Each ldrow In dt.Rows

                        ' Only the first ';'-separated part of Expression is used, at the Behavior
                        ' column. A null Expression gives an empty first part, which counts as not
                        ' OnAmount.
                        records = ldrow("Expression").ToString().Split(";")


                        .Rows.Add()
                        rowIndex += 1

                        For Each ldcolumn In dt.Columns

                            'GRID COLUMNS
                            mIndex = CompareEPTColumns(flx_AddLess, ldcolumn.ColumnName)
                            If mIndex >= 0 Then
                                If ldcolumn.ColumnName.ToUpper = "SrNo".ToUpper Then

                                    .Item(rowIndex, mIndex) = If(IsDBNull(ldrow(ldcolumn.ColumnName)), CObj(0), IIf(ldrow(ldcolumn.ColumnName) < 10, "0" & ldrow(ldcolumn.ColumnName) & ".", ldrow(ldcolumn.ColumnName) & "."))

                                ElseIf ldcolumn.ColumnName.ToUpper = "PostInAccount".ToUpper Then

                                    'Checked, Hide
                                    If ldrow(ldcolumn.ColumnName) = "1" Then
                                        ' PostInAccount "1" gives a ticked box, and "-1" gives no
                                        ' checkbox plus the _bckColor shading. Any other value
                                        ' gives an empty box.
                                        .SetCellCheck(rowIndex, mIndex, CheckEnum.Checked)
                                    ElseIf ldrow(ldcolumn.ColumnName) = "-1" Then
                                        .SetCellCheck(rowIndex, mIndex, CheckEnum.None)

                                        _CellRange = .GetCellRange(rowIndex, mIndex)
                                        With _CellRange
                                            .StyleNew.BackColor = _bckColor
                                        End With
                                    Else
                                        .SetCellCheck(rowIndex, mIndex, CheckEnum.Unchecked)
                                    End If

                                ElseIf ldcolumn.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                                    ' Output amounts are always shaded with _bckColor, whatever
                                    ' the value.
                                    _CellRange = .GetCellRange(rowIndex, mIndex)
                                    With _CellRange
                                        .StyleNew.BackColor = _bckColor
                                    End With

                                ElseIf ldcolumn.ColumnName.ToUpper = "Behavior".ToUpper Then

                                    .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), "", ldrow(ldcolumn.ColumnName))

                                    ' When the expression does not begin with OnAmount, the
                                    ' OnAmount cell of the same row is shaded. That cell is
                                    ' located by the flxALCols.OnAmount index, not by name.
                                    If records(0).ToUpper <> "OnAmount".ToUpper Then
                                        _CellRange = .GetCellRange(rowIndex, flxALCols.OnAmount)
                                        With _CellRange
                                            .StyleNew.BackColor = _bckColor
                                        End With
                                    End If


                                    If ldrow(ldcolumn.ColumnName).ToString().ToUpper = "tds".ToUpper Then

                                    End If



                                ElseIf ldcolumn.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' Amounts are shown with three decimals: 12.5 becomes "12.500"
                                    ' and a null amount becomes "0.000".
                                    .Item(rowIndex, mIndex) = Format(Val(IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))), "0.000")
                                    _CellRange = .GetCellRange(rowIndex, mIndex)
                                    With _CellRange
                                        .StyleNew.BackColor = _bckColor
                                    End With
                                Else
                                    .Item(rowIndex, mIndex) = IIf(IsDBNull(ldrow(ldcolumn.ColumnName)), 0, ldrow(ldcolumn.ColumnName))
                                End If
                            End If
                        Next

                    Next

                    .Redraw = True
                    LoadBillAddLessTrasactions = True 'Loaded Successfully
                End With
            Else
                ' With no add/less rows the grid is still cleared to its header, so lines from an
                ' earlier bill do not remain.
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        Finally
            _CellRange = Nothing
            ds.Dispose()
            dt.Dispose()
            ldrow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first add/less row that has a TransID above 0 but a rate/amount of
    ''' 0 or less, after showing one warning. It returns 0 when every such row is valid. Rows
    ''' without a TransID are not checked.
    ''' </summary>
    Private Function CheckALRates() As Integer
        CheckALRates = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess

                For cntr As Integer = 1 To .Rows.Count - 1
                    'CHECK ALL ROWS whether 
                    If Val(.Item(cntr, flxALCols.TransID)) > 0 Then
                        If Val(.Item(cntr, flxALCols.RateAmount)) <= 0 Then
                            MessageBox.Show("Add/Less Description's Rate/Amount missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            CheckALRates = cntr
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckALRates")
        Finally
            ' The wait cursor is put back in Finally so an exception cannot leave it showing.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Function ValidateEntries() As Boolean
        ValidateEntries = True
        ' Any account text containing "CANCEL" in any case, such as "Cancelled Sales", marks the
        ' bill as cancelled. That flag is passed on to invoice validation.
        CANCEL_BILL = txt_Account.Text.ToUpper.Contains("CANCEL")
        Try
            ValidateEntries = _ComnFunc.ValidateInvoice(_CompanyID, Val(txt_MainAc.Tag), Val(txt_Account.Tag),
                                                    NET_AMOUNT, Val(txt_VucherNo.Text),
                                                    txt_Bill.Text, txtmsk_Date.Text, _mnuType, False, CANCEL_BILL, txt_Bill.Tag, conn)

            ' GST rates are checked only after the invoice itself passes, so only the first
            ' failing check takes effect.
            If ValidateEntries Then
                ValidateEntries = _ComnFunc.ValidateGSTRates(flx_Entry, flx_AddLess, _CompanyID, Val(txt_Account.Tag), conn, "", False)
            End If

        Catch ex As Exception
            ' An exception in either validation counts as a failure and blocks the save.
            ValidateEntries = False
            Exceptions(ex.Message, "ValidateEntries")
        End Try
    End Function

End Class
