' Runs an item picker for the entry grid flx_Entry: keys typed in txt_GrdEditor move through the
' popup list flx_ItemList, and Enter copies the chosen item's fields into the current flx_Entry
' row. ShowItemLister places the popup panel just under the cell being edited. SelectItem fills
' the row, looking up the last billed rate for the account whose id is held in txt_Account.Tag.
' BeforeEdit decides which cells can be edited. AfterEdit derives quantities, loads design data,
' moves the cursor onward and then recalculates formulas and totals.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Constants
Imports GARRETRA.Listers.Lists.Common
Imports GARRETRA.Listers
Imports GARRETRA.Options.Interface
Imports ACCOUNTLISTER
Imports System.Drawing.Printing
Imports System.Math
Imports RaldaDor.Services
Imports GARRETRA.Printing.SAPrintDocument
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users
Imports ExpressionEv.CalcEngine
Imports GARRETRA.Listers.Billing
Imports sysmanage
Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down move the list's selection while focus stays in the editor, and setting Handled
    ''' keeps the text box from also acting on the arrow key.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' The selection stops at row 1, so Up never moves it onto row 0.
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row -= 1
                End If
            Case Keys.Down
                e.Handled = True
                ' Down stops at the last row, Rows.Count - 1.
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row += 1
                End If
            Case Keys.Enter
                If flx_ItemList.Row > 0 Then
                    ' A non-empty editor or a visible list means Enter picks the highlighted item,
                    ' and the key is not marked handled on that path. An empty editor with the
                    ' list hidden opens the list instead.
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()
                    ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                        e.Handled = True
                        ShowItemLister(True)
                    Else
                        e.Handled = True
                    End If
                End If
            ' PageDown and PageUp jump the list's current column to the last or the first column.
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            ' Escape hides the list without copying anything into the entry row.
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub
    ''' <summary>
    ''' To show the panel, it is sized to half the entry grid's height. Its Top is the current
    ''' cell's top plus the grid and group box offsets, plus 4, plus the cell height, which puts it
    ''' just below the cell. For example, with cell top 40, grid top 10, group top 100 and cell
    ''' height 20, Top is 174. Its Left lines up with the desc1 column.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                pnl_ItemList.Height = flx_Entry.Height / 2
                With flx_Entry
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + 4 + .GetCellRect(.Row, .Col).Height
                    pnl_ItemList.Left = .Cols.Item("desc1").Left + .Left + gp_entry.Left
                End With
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub
    ''' <summary>
    ''' Checks whether flx_Entry has a column with this name, ignoring case and surrounding spaces
    ''' on both sides, and returns False when none matches.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Dim find As Boolean = False
        For i As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                find = True
                Exit For
            End If
        Next
        Return find
    End Function
    ''' <summary>
    ''' Copies the highlighted list row into the current entry row, but only into columns flx_Entry
    ''' actually has. Source names differ from target names, for example ItemName goes to desc1 and
    ''' TrnasID goes to ItemCode.
    ''' </summary>
    Private Sub SelectItem()
        Try
            With flx_ItemList
                If .Rows.Count < 1 Then Exit Sub
                ' The row's ItemCode is read before the loop overwrites it. PCS and QTY below use
                ' this value, so picking a new item on a row that already had one keeps the
                ' quantity already entered.
                Dim prevItemCode As Double = Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))
                For i As Integer = 0 To flx_Entry.Cols.Count - 1
                    ' Both sides are upper-cased, so column names match regardless of case, but
                    ' they are not trimmed here.
                    Select Case flx_Entry.Cols(i).Name.ToUpper
                        Case "desc1".ToUpper
                            txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "desc2".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            ' Val gives 0 for zero or non-numeric text, which becomes False; any
                            ' other number becomes True.
                            flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            ' The VAT rate is stored as text with three decimals, e.g. 5 becomes
                            ' "5.000".
                            flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                        Case "Rate".ToUpper
                            ' Uses the most recent billed rate for this item and account, falling
                            ' back to the list's SaleRate.
                            flx_Entry.Item(flx_Entry.Row, "Rate") = GetLastRate(.Item(.Row, "TrnasID"), .Item(.Row, "SaleRate"))
                        Case "ItemCode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "cut".ToUpper
                            ' The test reads ItemCode as it stands at this point in the loop.
                            ' Whether it sees the old code or the one just copied depends on
                            ' whether the ItemCode column comes earlier in flx_Entry. The pack
                            ' case below works the same way.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                        Case "per".ToUpper
                            ' Only the first character of the unit is kept, e.g. "Pcs" becomes
                            ' "P".
                            flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                        Case "itcode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")

                        Case "pack".ToUpper
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                        Case "BATCHNO"
                            flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                        Case "HSNCODE"
                            flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                        Case "KIND"
                            flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(.Row, "KIND")
                        Case "CAL_BILL_AMT"
                            flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                        Case "POST"
                            flx_Entry.Item(flx_Entry.Row, "POST") = .Item(.Row, "POST")

                        ' The three AL_ columns take their values from the list's ADDLESS_
                        ' columns.
                        Case "AL_ID"
                            flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")
                    End Select
                Next
                ' The unit's first letter decides where pack goes: "P" sends it to PCS when that
                ' column exists, and any other letter sends it to QTY.
                Dim per As String = Mid(.Item(.Row, "per"), 1, 1).ToUpper
                Select Case per
                    Case "P"
                        If Not FindColumn("PCS") < 0 Then
                            ' PCS is filled only when the row had no ItemCode before this
                            ' selection. The same applies to QTY below.
                            If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("PCS")) = .Item(.Row, "pack")
                        End If
                    Case Else
                        If prevItemCode = 0 Then flx_Entry.Item(flx_Entry.Row, FindColumn("QTY")) = .Item(.Row, "pack")
                End Select

                ' DESG and LOTNO both receive the same text from CMB_LOT_DESG.
                If SearchColumns("DESG") Then flx_Entry.Item(flx_Entry.Row, "DESG") = CMB_LOT_DESG.Text
                If SearchColumns("LOTNO") Then flx_Entry.Item(flx_Entry.Row, "LOTNO") = CMB_LOT_DESG.Text

                ' Hides the list and returns focus to the entry grid so editing continues there.
                ShowItemLister(False)
                flx_Entry.Focus()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the rate from the latest bill, by BillDate, for this item and account, with MenuType
    ''' between 5201 and 5299 and a rate above zero. If no row is found or the query fails,
    ''' currentrate is returned unchanged.
    ''' </summary>
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        Dim pRate As Double = currentrate, sqlstr As String = ""
        Dim DTA As New DataTable
        Try
            sqlstr = "select btrans.`RATE` from billmaster left join btrans on (btrans.`BILLTRANSID`=billmaster.`TrnasID`) where (btrans.`ITEMCODE`=" & itemcode & ") and (billmaster.`MenuType` between 5201 and 5299) and (btrans.`RATE`>0) and (billmaster.`AcTrnasID`=" & Val(txt_Account.Tag) & ") order by billmaster.`BillDate` desc limit 1;"
            DTA = Services.ExecuteQuery(sqlstr, CONN).Tables(0)
            If DTA.Rows.Count > 0 Then pRate = DTA.Rows(0).Item("RATE")

        Catch ex As Exception
            Exceptions(ex.Message, "GetLastRate")
        Finally
            ' pRate is already copied out of the table, so disposing it here does not affect the
            ' result.
            DTA.Dispose()
        End Try
        Return pRate
    End Function
    ''' <summary>
    ''' Returns the index of the first flx_Entry column whose name matches ignoring case, or -1 if
    ''' none matches. Unlike SearchColumns, it does not trim.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        Dim ColumnIndex As Integer = -1
        Try
            With flx_Entry
                For vCols As Integer = 0 To .Cols.Count - 1
                    If .Cols(vCols).Name.ToUpper = sColName.ToUpper Then
                        ColumnIndex = vCols
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
        Return ColumnIndex
    End Function
    ''' <summary>
    ''' Only in design-wise mode, the group box is shown while the cursor is in the DESG or PCS
    ''' column and hidden elsewhere.
    ''' </summary>
    Private Sub flx_Entry_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_Entry.AfterRowColChange
        If _DESIGNWISE = False Then Exit Sub
        If flx_Entry.Cols(e.NewRange.c1).Name.ToUpper = "DESG" Or flx_Entry.Cols(e.NewRange.c1).Name.ToUpper = "PCS" Then
            UltraGroupBox1.Visible = True
        Else
            UltraGroupBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is skipped. The entry column, DESG in design-wise mode and Desc1 otherwise, is left
    ''' uncancelled by this handler. itcode and columns drawn in _BCKCOLOR are locked. All other
    ''' cells stay locked until the row has a Desc1 and a non-zero ItemCode, e.g. Rate on a fresh
    ''' row cannot be edited.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            If e.Row = 0 Then Exit Sub
            With flx_Entry
                If _DESIGNWISE Then
                    If flx_Entry.Cols(e.Col).Name.Trim.ToUpper = "desg".ToUpper Then
                        If flx_Entry(e.Row, e.Col) = "" Then
                        End If
                    ElseIf flx_Entry.Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        e.Cancel = True
                    ElseIf flx_Entry.Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                        e.Cancel = True
                    ElseIf (flx_Entry.Cols("Desc1")(e.Row) = "" Or Val(flx_Entry.Cols("ItemCode")(e.Row)) = 0) Then
                        e.Cancel = True
                    Else
                        e.Cancel = False
                    End If
                Else
                    If flx_Entry.Cols(e.Col).Name.Trim.ToUpper = "Desc1".ToUpper Then
                        If flx_Entry(e.Row, e.Col) = "" Then
                        End If
                    ElseIf flx_Entry.Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        e.Cancel = True
                    ElseIf flx_Entry.Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                        e.Cancel = True
                    ElseIf (flx_Entry.Cols("Desc1")(e.Row) = "" Or Val(flx_Entry.Cols("ItemCode")(e.Row)) = 0) Then
                        e.Cancel = True
                    Else
                        e.Cancel = False
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' When sublists are enabled and DSUBLST holds text, pieces and quantity are worked out from it
    ''' into pcs, qty and taka. The cursor then jumps to CUT, or to RATE if there is no CUT column.
    ''' The early Exit Sub skips the normal column move, but the Finally still recalculates.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        Try

            With flx_Entry

                If .Cols(e.Col).Name.Trim.ToUpper = "DSUBLST" Then
                    If SUBLISTMODE <> "NONE" Then
                        If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                            Dim pieces As Integer
                            pieces = common.GetSubListPieces(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                            If SearchColumns("pcs") Then .Item(e.Row, "pcs") = CStr(pieces)
                            If SearchColumns("qty") Then .Item(e.Row, "qty") = common.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                            If SearchColumns("taka") Then .Item(e.Row, "taka") = pieces
                            If SearchColumns("CUT") Then
                                .Col = .Cols("CUT").Index
                            Else
                                .Col = .Cols("RATE").Index
                            End If
                            Exit Sub
                        End If
                    End If
                ' A filled design number loads that design for the current account. A blank one
                ' only shows a warning, and the cursor still moves on.
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DESG" Then
                    If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                        LoadDesignData(.GetDataDisplay(e.Row, e.Col), Val(txt_Account.Tag), True)
                    Else
                        MessageBox.Show("Design Number can't be blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
                ' From the branches below, -2 moves to desc1 on the next row, -1 appends a new
                ' row, and any other value is the target column index.
                Dim vN As Integer = 0
                vN = MoveToNextCol(e.Row, e.Col)
                If vN = -2 Then
                    .Row = e.Row + 1
                    .Col = .Cols("desc1").Index
                ElseIf vN = -1 Then
                    InsertNewRowAtLast()
                Else
                    .Col = vN
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, Me.Name & " # AE")
        Finally
            ' Because this runs in Finally, formulas and totals are recalculated on every path,
            ' including the early exit and errors.
            EvaluatateFormulaAndTotals(e.Row)
        End Try
    End Sub
End Class
