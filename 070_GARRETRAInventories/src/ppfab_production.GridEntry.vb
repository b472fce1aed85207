' Drives data entry in the production voucher's two grids, one for products produced and one for
' products consumed. Both grids share the same event handlers, which tell them apart by the grid's
' Name. Entering an item name checks it for duplicates, looks it up in itemmaster, and moves the
' cursor to the batch column for batch-tracked items or to the kg column otherwise. Editing the
' batch cell opens ppfab_rolls against the shared roll tables dTble_Pro_Rolls and dTble_Con_Rolls,
' then sums the chosen rolls back into the row. Consumption rolls are keyed by the production
' grid's current row, so that row must be the product the consumption belongs to.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Only unmodified F9 and F5, and only Ctrl with P, S or Delete, are mapped; any combination
    ''' with Shift or Alt falls through both blocks and does nothing.
    ''' </summary>
    Private Sub ppfab_production_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Function key handles
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BtnClose.PerformClick()
            ElseIf e.KeyCode = Keys.F5 Then
                BtnRefresh.PerformClick()
            End If
        End If

        'Control S = Save/Modify 
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.P Then
                BtnPrint.PerformClick()
            ElseIf e.KeyCode = Keys.S Then
                BtnSave.PerformClick()
            ElseIf e.KeyCode = Keys.Delete Then
                BtnDelete.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column widths are recomputed on every resize so the grids keep filling the form.
    ''' </summary>
    Private Sub ppfab_production_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetGridColumnWidth()
    End Sub
    ''' <summary>
    ''' Returns the item's trnasid, or 0 when the name is not found or the query fails. usebatch and
    ''' unit are written through ByRef only when a row is found, so callers must pre-initialise
    ''' them. If several rows match the name, the last row's values win. A Nothing name is sent as
    ''' an empty string and the name is escaped before it is put into the SQL text.
    ''' </summary>
    Private Function GetItemData(ByVal itemname As String, ByRef usebatch As Boolean, ByRef unit As String) As Integer
        Dim dTble As New DataTable
        Dim doc As String = ""
        Dim iid As Integer = 0

        Try
            doc = "select trnasid,use_batch,per from itemmaster where (itemname='" & MySqlHelper.EscapeString(If(itemname, "")) & "')"
            dTble = comn_func.GetData(doc, mysql_conn, False)
            If dTble.Rows.Count > 0 Then
                For Each dr As DataRow In dTble.Rows
                    iid = dr("trnasid")
                    ' use_batch counts as true only when its numeric value is exactly 1; 0, 2 or a
                    ' blank value all give False.
                    usebatch = (Val(dr("use_batch")) = 1)
                    unit = dr("per")
                Next
            Else
                XtraMessageBox.Show("Invalid product selection or product doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            iid = 0
            XtraMessageBox.Show("[GetItemData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(dTble) = False Then : dTble.Dispose() : End If
        End Try

        Return iid
    End Function
    ''' <summary>
    ''' Compares the trimmed, upper-cased display text of the item in rowindex with every other
    ''' non-empty row, starting at row 1 because row 0 is the header. For example, "cloth " in row 3
    ''' and "CLOTH" in row 1 count as a duplicate. On the first match it shows an error, blanks the
    ''' item and item_id of rowindex and returns True. An exception is reported and the function
    ''' returns False.
    ''' </summary>
    Private Function IsProductAlredyExists(ByVal flexgrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal rowindex As Integer) As Boolean
        Dim result As Boolean = False
        Dim iname As String = flexgrid.Item(rowindex, pro_col.item)
        Dim msg As String = ""
        Try
            ' The same check serves both grids, so only the message wording depends on which grid
            ' is being edited.
            If flexgrid.Name.Trim.ToUpper = "FLXPRODUCTION" Then
                msg = "Product already selected to produce. Duplicate reference not allowed."
            Else
                msg = "Product already selected to consume. Duplicate reference not allowed."
            End If
            With flexgrid
                For c = 1 To .Rows.Count - 1
                    If .GetDataDisplay(c, pro_col.item).Trim.Length > 0 Then
                        If Not c = rowindex Then
                            If .GetDataDisplay(c, pro_col.item).Trim.ToUpper = .GetDataDisplay(rowindex, pro_col.item).Trim.ToUpper Then
                                result = True
                                XtraMessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                .Item(rowindex, pro_col.item) = ""
                                .Item(rowindex, pro_col.item_id) = 0
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[IsProductAlredyExists]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Handles AfterEdit for both grids and moves the cursor column by column through a row. After
    ''' an item is chosen, the unit is filled from the master only when the per cell is still blank,
    ''' so a unit the user already typed is kept. A duplicate item is cleared by
    ''' IsProductAlredyExists and the cursor is left where it is.
    ''' </summary>
    Private Sub FlxProduction_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxProduction.AfterEdit, FlxConsumption.AfterEdit
        Dim flex As C1.Win.C1FlexGrid.C1FlexGrid = sender
        Dim iid As Integer = 0
        Dim rollwise As Boolean = False
        Dim unit As String = ""
        With flex
            Select Case e.Col
                Case pro_col.item
                    If IsProductAlredyExists(flex, e.Row) = False Then
                        iid = GetItemData(CStr(.Item(e.Row, e.Col)), rollwise, unit)
                        If iid > 0 Then
                            .Item(e.Row, pro_col.item_id) = iid
                            If .GetDataDisplay(e.Row, pro_col.per).Trim.Length = 0 Then
                                .Item(e.Row, pro_col.per) = unit
                            End If
                            ' Batch-tracked items go to the batch column so rolls can be picked;
                            ' other items go straight to kg for manual weight entry.
                            If rollwise = True Then
                                .Col = pro_col.batch
                            Else
                                .Col = pro_col.kg
                            End If
                        Else
                            .Item(e.Row, pro_col.item) = ""
                            .Item(e.Row, pro_col.item_id) = 0
                        End If
                    End If
                Case pro_col.batch
                    Dim rollexists As Boolean = False
                    If .GetDataDisplay(e.Row, pro_col.item).Trim.Length And .Item(e.Row, pro_col.item_id) > 0 Then
                        ' The roll dialog gets the open connection, the company and the voucher id
                        ' held in TxtVoucher.Tag. The row is refilled from the roll table only
                        ' when XShow returns False.
                        Dim r As New ppfab_rolls(mysql_conn, company_id)
                        If flex.Name.ToUpper = "FLXPRODUCTION" Then
                            rollexists = r.XShow(Me.MdiParent, .Item(e.Row, pro_col.item), .Item(e.Row, pro_col.item_id), "", 0, .Item(e.Row, pro_col.pro_row_id), 0, dTble_Pro_Rolls, True, CInt(TxtVoucher.Tag))
                            If rollexists = False Then
                                SetProductionRollData(e.Row)
                            End If
                        Else
                            ' For consumption, the dialog gets the production grid's current row
                            ' item, id and pro_row_id together with this row's item, id and
                            ' con_row_id, so the chosen rolls are tied to that
                            ' production/consumption pair.
                            rollexists = r.XShow(Me.MdiParent, FlxProduction.Item(FlxProduction.Row, pro_col.item), FlxProduction.Item(FlxProduction.Row, pro_col.item_id), .Item(e.Row, pro_col.item), .Item(e.Row, pro_col.item_id), FlxProduction.Item(FlxProduction.Row, pro_col.pro_row_id), .Item(e.Row, pro_col.con_row_id), dTble_Con_Rolls, False, CInt(TxtVoucher.Tag))
                            If rollexists = False Then
                                SetConsumptionRollData(e.Row)
                            End If
                        End If
                        r = Nothing
                    Else
                        XtraMessageBox.Show("Invalid product or product not selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
                ' Weight, quantity or unit changes recompute the amount and grid total and then
                ' step one column right, which relies on the grid's column order.
                Case pro_col.kg, pro_col.qty, pro_col.per
                    CalculateTotals(e.Row, flex)
                    .Col = e.Col + 1
                ' After the rate, the cursor jumps to remarks and skips amt, which CalculateTotals
                ' fills.
                Case pro_col.rate
                    CalculateTotals(e.Row, flex)
                    .Col = pro_col.rmks
                ' Remarks is the last cell of a row. A valid production row sends focus to
                ' consumption row 1. A valid consumption row advances to the next consumption row.
                ' An invalid row keeps the same row and returns the cursor to the item column.
                Case pro_col.rmks
                    If flex.Name.Trim.ToUpper = "FLXPRODUCTION" Then
                        If ValidateProductionRow(e.Row) = True Then
                            FlxConsumption.Row = 1
                            FlxConsumption.Col = pro_col.item
                            FlxConsumption.Select()
                            FlxConsumption.Focus()
                        Else
                            XtraMessageBox.Show("Invalid production entry. Invalid product or amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            FlxProduction.Col = pro_col.item
                        End If
                    Else
                        If ValidateConsumptionRow(e.Row) = True Then
                            FlxConsumption.Row = e.Row + 1
                        Else
                            XtraMessageBox.Show("Invalid consumption entry. Invalid product or amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If
                        FlxConsumption.Col = pro_col.item
                        FlxConsumption.Select()
                        FlxConsumption.Focus()
                    End If
                ' Any other editable column simply advances the cursor one column.
                Case Else
                    .Col = e.Col + 1
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Collects the rolls in dTble_Pro_Rolls whose pro_row_id matches row r and writes their
    ''' comma-joined roll numbers, total qty and total net weight into batch, qty and kg. For
    ''' example, roll 12 (qty 1, 50.5) and roll 15 (qty 1, 48) give "12,15", qty 2 and kg 98.5. With
    ''' no rolls the row becomes "", 0 and 0, and the cursor goes to kg for manual entry; otherwise
    ''' it skips to per.
    ''' </summary>
    Private Sub SetProductionRollData(ByVal r As Integer)
        Dim rolls As String = ""
        Dim prid As Integer = 0
        Dim rollrows() As DataRow = Nothing
        Dim qty As Double = 0
        Dim nw As Double = 0
        Try
            With FlxProduction
                prid = .Item(r, pro_col.pro_row_id)
                rollrows = dTble_Pro_Rolls.Select("pro_row_id='" & prid & "'")
                For i = 0 To rollrows.Length - 1
                    rolls &= rollrows(i)("rollno") & ","
                    qty += rollrows(i)("qty")
                    nw += rollrows(i)("net_weight")
                Next
                ' Drops the trailing comma left by the loop; with no rolls the string is empty and
                ' is left untouched.
                If rolls.Contains(",") = True Then
                    rolls = Mid(rolls, 1, rolls.Length - 1)
                End If
                .Item(r, pro_col.batch) = rolls
                .Item(r, pro_col.qty) = qty
                .Item(r, pro_col.kg) = nw
                If rolls.Trim.Length > 0 Then
                    .Col = pro_col.per
                Else
                    .Col = pro_col.kg
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SetProductionRollData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(rollrows) = False Then : rollrows = Nothing : End If
        End Try
    End Sub
    ''' <summary>
    ''' Works like SetProductionRollData but filters on both the current production row's pro_row_id
    ''' and this row's con_row_id. The same consumption line therefore holds separate rolls under
    ''' each production line.
    ''' </summary>
    Private Sub SetConsumptionRollData(ByVal r As Integer)
        Dim rolls As String = ""
        Dim prid As Integer = 0
        Dim conid As Integer = 0
        Dim rollrows() As DataRow = Nothing
        Dim qty As Double = 0
        Dim nw As Double = 0
        Try
            With FlxConsumption
                prid = FlxProduction.Item(FlxProduction.Row, pro_col.pro_row_id)
                conid = .Item(r, pro_col.con_row_id)
                rollrows = dTble_Con_Rolls.Select("pro_row_id='" & prid & "' and con_row_id='" & conid & "'")

                For i = 0 To rollrows.Length - 1
                    rolls &= rollrows(i)("rollno") & ","
                    qty += rollrows(i)("qty")
                    nw += rollrows(i)("net_weight")
                Next
                If rolls.Contains(",") = True Then
                    rolls = Mid(rolls, 1, rolls.Length - 1)
                End If
                .Item(r, pro_col.batch) = rolls
                .Item(r, pro_col.qty) = qty
                .Item(r, pro_col.kg) = nw
                If rolls.Trim.Length > 0 Then
                    .Col = pro_col.per
                Else
                    .Col = pro_col.kg
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetConsumptionRollData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If IsNothing(rollrows) = False Then : rollrows = Nothing : End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves consumption only when the current production row has a positive kg and a valid item id
    ''' and the consumption total is above zero. An invalid production row discards the whole
    ''' consumption grid and sends the user back to the production item cell.
    ''' </summary>
    Private Sub SaveConsumptionTempData()
        If FlxProduction.Item(FlxProduction.Row, pro_col.kg) > 0 And FlxProduction.Item(FlxProduction.Row, pro_col.item_id) > 0 Then
            If Val(TxtConQty.Text) > 0 Then
                SaveConsumptionDataTable()
            Else
                XtraMessageBox.Show("Invalid consumption entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Else
            XtraMessageBox.Show("Invalid production entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ClearConsumptionGrid()
            FlxProduction.Col = pro_col.item
            FlxProduction.Select()
            FlxProduction.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Blanks every data row and sets srno and pro_row_id to the row index, giving production lines
    ''' fixed keys 1..n that the roll and consumption tables refer to. The current-cell reset inside
    ''' the loop is repeated on each pass but ends at row 1, item column.
    ''' </summary>
    Private Sub ClearProductionGrid()
        TxtProQty.Text = 0
        With FlxProduction
            For r = 1 To .Rows.Count - 1
                .Item(r, pro_col.srno) = r
                .Item(r, pro_col.item) = ""
                .Item(r, pro_col.batch) = ""
                .Item(r, pro_col.kg) = 0
                .Item(r, pro_col.qty) = 0
                .Item(r, pro_col.per) = ""
                .Item(r, pro_col.rate) = 0
                .Item(r, pro_col.amt) = 0
                .Item(r, pro_col.rmks) = ""
                .Item(r, pro_col.item_id) = 0
                .Item(r, pro_col.pro_row_id) = r
                .Item(r, pro_col.con_row_id) = 0
                .Row = 1
                .Col = pro_col.item
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same reset for consumption, with con_row_id set to the row index; this grid's pro_row_id
    ''' cells are not touched.
    ''' </summary>
    Private Sub ClearConsumptionGrid()
        TxtConQty.Text = 0
        With FlxConsumption
            For r = 1 To .Rows.Count - 1
                .Item(r, pro_col.srno) = r
                .Item(r, pro_col.item) = ""
                .Item(r, pro_col.batch) = ""
                .Item(r, pro_col.kg) = 0
                .Item(r, pro_col.qty) = 0
                .Item(r, pro_col.per) = ""
                .Item(r, pro_col.rate) = 0
                .Item(r, pro_col.amt) = 0
                .Item(r, pro_col.rmks) = ""
                .Item(r, pro_col.item_id) = 0
                .Item(r, pro_col.con_row_id) = r
                .Row = 1
                .Col = pro_col.item
            Next
        End With
    End Sub
    ''' <summary>
    ''' Starts a fresh voucher: a new number is generated, both grids are cleared, and the in-memory
    ''' consumption and roll tables are emptied. The voucher id in TxtVoucher.Tag is set to 0 before
    ''' the roll dialog can receive it.
    ''' </summary>
    Private Sub PrepareToNewVoucher()
        GenerateVoucher()
        ClearProductionGrid()
        ClearConsumptionGrid()
        dTble_Consume.Rows.Clear()
        dTble_Pro_Rolls.Rows.Clear()
        dTble_Con_Rolls.Rows.Clear()
        TxtRemarks.Text = ""
        production_srno = 0
        consumption_srno = 0
        TxtVoucher.Tag = 0
        TxtDate.SelectAll()
        TxtDate.Focus()
    End Sub
    ''' <summary>
    ''' Resets the grids, remarks, counters and voucher id like a new voucher, but keeps the voucher
    ''' number and leaves dTble_Consume and both roll tables as they are.
    ''' </summary>
    Private Sub PrepareToLoadVoucher()
        ClearProductionGrid()
        ClearConsumptionGrid()
        TxtRemarks.Text = ""
        production_srno = 0
        consumption_srno = 0
        TxtVoucher.Tag = 0
        TxtDate.SelectAll()
        TxtDate.Focus()
    End Sub
    ''' <summary>
    ''' Amount is kg × rate when the unit display text is exactly "KGS", otherwise qty × rate,
    ''' rounded to 3 places. For example, kg 98.5 at rate 12.25 gives 1206.625, while unit PCS with
    ''' qty 2 gives 24.5. The grid total then sums kg over all rows with an item id, whatever their
    ''' unit. A rowindex of 0 or less skips the amount but still refreshes the total.
    ''' </summary>
    Private Sub CalculateTotals(ByVal rowindex As Integer, ByVal flexgrid As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim total As Double = 0
        Try
            With flexgrid
                If rowindex > 0 Then
                    If .GetDataDisplay(rowindex, pro_col.per) = "KGS" Then
                        .Item(rowindex, pro_col.amt) = Math.Round((.Item(rowindex, pro_col.kg) * .Item(rowindex, pro_col.rate)), 3)
                    Else
                        .Item(rowindex, pro_col.amt) = Math.Round((.Item(rowindex, pro_col.qty) * .Item(rowindex, pro_col.rate)), 3)
                    End If
                End If
                For r = 1 To .Rows.Count - 1
                    If .Item(r, pro_col.item_id) > 0 Then
                        total += .Item(r, pro_col.kg)
                    End If
                Next
            End With
            If flexgrid.Name.Trim.ToUpper = "FLXPRODUCTION" Then
                TxtProQty.Text = total
            Else
                TxtConQty.Text = total
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Columns are treated as read-only purely by their display back colour, so a column must be
    ''' painted with read_only_color to block editing.
    ''' </summary>
    Private Sub FlxProduction_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxProduction.BeforeEdit, FlxConsumption.BeforeEdit
        Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = sender
        With flx
            If .Cols(e.Col).StyleDisplay.BackColor = read_only_color Then
                e.Cancel = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' F5 reaches this handler too, reloading the product list.
    ''' </summary>
    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        LoadProductList()
    End Sub
End Class
