' Implements the production voucher's editing and saving on this form: it validates rows in the
' production and consumption grids, buffers each production row's consumption lines in the shared
' table dTble_Consume keyed by pro_row_id, and loads consumption and roll rows of a stored voucher
' into dTble_Consume and dTble_Pro_Rolls. The consumption grid shows only the buffer rows whose
' pro_row_id matches the selected production row, so the buffer must be updated (Esc or the save
' link) before another production row is selected. Saving runs ValidateVoucher, then
' SaveproductionMaster, then SaveTransactions with the returned master id; each step runs only if
' the one before it succeeded.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Data

Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"
    ''' <summary>
    ''' return true if the given production row has kg and item.
    ''' </summary>
    ''' <param name="rowindex"></param>
    Private Function ValidateProductionRow(ByVal rowindex As Integer) As Boolean
        ' Stays False unless both checks pass, so an exception while reading cells also gives
        ' False after its message.
        Dim validationpassed As Boolean = False
        Try
            With FlxProduction
                ' The row passes only when both kg and item_id are above zero, e.g. kg 12.5 with
                ' item_id 0 fails.
                If .Item(rowindex, pro_col.kg) > 0 And .Item(rowindex, pro_col.item_id) > 0 Then
                    validationpassed = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateProductionRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return validationpassed
    End Function
    ''' <summary>
    ''' return true if the given consumption row has kg and item.
    ''' </summary>
    ''' <param name="rowindex"></param>
    Private Function ValidateConsumptionRow(ByVal rowindex As Integer) As Boolean
        Dim validationpassed As Boolean = False
        Try
            With FlxConsumption
                ' Reads the consumption grid with the pro_col column indexes, so both grids keep
                ' kg and item_id at the same column positions.
                If .Item(rowindex, pro_col.kg) > 0 And .Item(rowindex, pro_col.item_id) > 0 Then
                    validationpassed = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateConsumptionRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return validationpassed
    End Function
    ''' <summary>
    ''' Refills dTble_Consume from the database for the given master id, replacing any earlier
    ''' buffer rows, so LoadConsumptionDataTable can then show each production row's consumption
    ''' from memory.
    ''' </summary>
    Private Sub PutConsumptionDataToDataTable(ByVal pro_mst_id As Integer)
        Dim str_sql As String = ""
        Dim dTble As New DataTable
        Dim dr As DataRow = Nothing
        Try
            ' Clear followed by AcceptChanges leaves the buffer empty with no pending changes, so
            ' a failing query leaves it empty rather than holding another voucher's rows.
            dTble_Consume.Clear()
            dTble_Consume.AcceptChanges()

            ' Only etype 2 transaction rows are read as consumption; the left join keeps rows
            ' whose item is missing from itemmaster and labels them 'PRODUCT NOT FOUND'.
            str_sql = "" _
                & "select ifnull(itemmaster.itemname,'PRODUCT NOT FOUND') as item," _
                & "ppfab_pro_trans.srno," _
                & "ppfab_pro_trans.batch," _
                & "ppfab_pro_trans.skg As kg," _
                & "ppfab_pro_trans.sqty as qty," _
                & "ppfab_pro_trans.per," _
                & "ppfab_pro_trans.rate," _
                & "ppfab_pro_trans.amt, " _
                & "ppfab_pro_trans.rmks, " _
                & "ppfab_pro_trans.item_id," _
                & "ppfab_pro_trans.con_row_id," _
                & "ppfab_pro_trans.parent_row_id " _
                & "from ppfab_pro_trans " _
                & "left Join itemmaster on (itemmaster.trnasid=ppfab_pro_trans.item_id) " _
                & "where(ppfab_pro_trans.pro_mst_id = " & pro_mst_id & ") and (ppfab_pro_trans.etype=2) " _
                & "order by ppfab_pro_trans.parent_row_id, ppfab_pro_trans.srno;"
            dTble = comn_func.GetData(str_sql, mysql_conn, False)
            For Each dro As DataRow In dTble.Rows
                dr = dTble_Consume.NewRow
                ' parent_row_id becomes the buffer's pro_row_id, e.g. a stored row with
                ' parent_row_id 3 is shown when the production row whose pro_row_id is 3 is
                ' selected; srno is only used for ordering and is not copied.
                dr("pro_row_id") = dro("parent_row_id")
                dr("con_row_id") = dro("con_row_id")
                dr("item") = dro("item")
                dr("batch") = dro("batch")
                dr("kg") = dro("kg")
                dr("qty") = dro("qty")
                dr("per") = dro("per")
                dr("rate") = dro("rate")
                dr("amt") = dro("amt")
                dr("rmks") = dro("rmks")
                dr("item_id") = dro("item_id")
                dTble_Consume.Rows.Add(dr)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PutConsumptionDataToDataTable]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dr = Nothing
            ' Only the query result is disposed; the filled buffer stays in use by the form.
            If Not IsNothing(dTble) Then dTble.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refills dTble_Pro_Rolls with every roll row of the given master id, ordered by production
    ''' row and then srno, each roll keeping its pro_row_id link to its production row.
    ''' </summary>
    Private Sub PutProductionRollsToDataTable(ByVal pro_mst_id As Integer)
        Dim str_sql As String = ""
        Dim dTble As New DataTable
        Dim dr As DataRow = Nothing
        Try
            ' Empties the roll buffer first so rolls of a previously loaded voucher do not mix
            ' with this one.
            dTble_Pro_Rolls.Clear()
            dTble_Pro_Rolls.AcceptChanges()

            str_sql = "" _
                & "select * from ppfab_pro_rolls " _
                & "where(ppfab_pro_rolls.pro_mst_id = " & pro_mst_id & ") " _
                & "order by ppfab_pro_rolls.pro_row_id, ppfab_pro_rolls.srno;"
            dTble = comn_func.GetData(str_sql, mysql_conn, False)
            For Each dro As DataRow In dTble.Rows
                dr = dTble_Pro_Rolls.NewRow
                dr("roll") = dro("roll")
                dr("rollno") = dro("rollno")
                dr("sizes") = dro("sizes")
                dr("unit") = dro("unit")
                dr("qty") = dro("qty")
                dr("gr_weight") = dro("gr_weight")
                dr("tr_weight") = dro("tr_weight")
                dr("net_weight") = dro("net_weight")
                dr("avg_kg") = dro("avg_kg")
                dr("avg_gram") = dro("avg_gram")
                dr("loom_no") = dro("loom_no")
                dr("rmks") = dro("rmks")
                dr("item_id") = dro("item_id")
                dr("pro_row_id") = dro("pro_row_id")
                dTble_Pro_Rolls.Rows.Add(dr)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[PutProductionRollsToDataTable]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dr = Nothing
            If Not IsNothing(dTble) Then dTble.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the buffer rows of the selected production row with the valid lines now in the
    ''' consumption grid, then moves the production cursor on.
    ''' </summary>
    Private Sub SaveConsumptionDataTable()
        Dim dr As DataRow = Nothing
        ' The target production row is taken from the production grid's current row, so this must
        ' run before that selection changes.
        Dim pro_row_id As Integer = CInt(FlxProduction.Item(FlxProduction.Row, pro_col.pro_row_id))
        Dim AnyConsumptionSaved As Boolean = False
        Try
            ' Accepting first makes every row Unchanged, so Delete in the loop only marks rows
            ' instead of removing them, which would change the collection while it is enumerated
            ' and throw.
            dTble_Consume.AcceptChanges()

            For Each dr_cons As DataRow In dTble_Consume.Rows
                If dr_cons("pro_row_id") = pro_row_id Then dr_cons.Delete()
            Next
            ' Removes the rows marked Deleted. Example: three buffer rows for pro_row_id 5 are
            ' dropped here, then two valid grid lines are added back with pro_row_id 5.
            dTble_Consume.AcceptChanges()

            With FlxConsumption
                ' Starts at 1 to skip the header row; lines without kg or item_id are left out, so
                ' a grid with no valid line leaves the production row with no consumption in the
                ' buffer.
                For i As Integer = 1 To .Rows.Count - 1
                    If .Item(i, pro_col.kg) > 0 And .Item(i, pro_col.item_id) > 0 Then
                        dr = dTble_Consume.NewRow
                        dr("pro_row_id") = pro_row_id
                        dr("con_row_id") = .Item(i, pro_col.con_row_id)
                        dr("item") = .Item(i, pro_col.item)
                        dr("batch") = .Item(i, pro_col.batch)
                        dr("kg") = .Item(i, pro_col.kg)
                        dr("qty") = .Item(i, pro_col.qty)
                        dr("per") = .Item(i, pro_col.per)
                        dr("rate") = .Item(i, pro_col.rate)
                        dr("amt") = .Item(i, pro_col.amt)
                        dr("rmks") = .Item(i, pro_col.rmks)
                        dr("item_id") = .Item(i, pro_col.item_id)
                        dTble_Consume.Rows.Add(dr)
                        AnyConsumptionSaved = True
                    End If
                Next
            End With

            ' Moving down one row fires FlxProduction_AfterRowColChange, which loads the
            ' consumption lines of the next production row; when nothing was saved the cursor
            ' stays.
            If AnyConsumptionSaved Then FlxProduction.Row += 1
            With FlxProduction
                .Col = pro_col.item
                .Select()
                .Focus()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SaveConsumptionDataTable]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills the consumption grid from the buffer rows of one production row; the grid is always
    ''' cleared first, so a row without buffered lines shows an empty grid.
    ''' </summary>
    Private Sub LoadConsumptionDataTable(ByVal pro_row_id As Integer)
        Dim rowno As Integer = 0
        Dim dRows() As DataRow = Nothing
        Try
            With FlxConsumption
                ClearConsumptionGrid()
                ' The sort key is the same for every matched row, so lines appear in the buffer's
                ' own order.
                dRows = dTble_Consume.Select("pro_row_id='" & pro_row_id & "'", "pro_row_id asc")
                If dRows.Length > 0 Then
                    For i As Integer = 0 To dRows.Length - 1
                        ' Grid rows are written from 1 upward, after the header row.
                        rowno += 1
                        .Item(rowno, pro_col.con_row_id) = dRows(i)("con_row_id")
                        .Item(rowno, pro_col.item) = dRows(i)("item")
                        .Item(rowno, pro_col.batch) = dRows(i)("batch")
                        .Item(rowno, pro_col.kg) = dRows(i)("kg")
                        .Item(rowno, pro_col.qty) = dRows(i)("qty")
                        .Item(rowno, pro_col.per) = dRows(i)("per")
                        .Item(rowno, pro_col.rate) = dRows(i)("rate")
                        .Item(rowno, pro_col.amt) = dRows(i)("amt")
                        .Item(rowno, pro_col.rmks) = dRows(i)("rmks")
                        .Item(rowno, pro_col.item_id) = dRows(i)("item_id")
                    Next
                    ' Totals are recalculated only when some lines were loaded.
                    CalculateTotals(0, FlxConsumption)
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadConsumptionDataTable]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dRows = Nothing
        End Try
    End Sub
#End Region

#Region "FORM RELATED  EVENTS"
    Private Sub HLinkSaveConsumptoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HLinkSaveConsumptoin.Click
        SaveConsumptionTempData()
    End Sub
    Private Sub FlxConsumption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlxConsumption.KeyDown
        ' Esc with no modifier key buffers the grid's lines; Shift+Delete removes the current
        ' consumption line.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            SaveConsumptionTempData()
        ElseIf Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then
            DeleteConsumptionRow()
        End If
    End Sub
    Private Sub FlxProduction_AfterRowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FlxProduction.AfterRowColChange
        If Not IsNothing(e.NewRange.r1) Then
            ' Reloads only when the row changes, so moving between columns of the same row keeps
            ' unsaved consumption edits in the grid.
            If e.NewRange.r1 <> e.OldRange.r1 Then
                LoadConsumptionDataTable(FlxProduction.Item(e.NewRange.r1, pro_col.pro_row_id))
            End If
        End If
    End Sub
    ''' <summary>
    ''' The save link is usable only while the consumption grid has focus, since saving uses the
    ''' grid's current content.
    ''' </summary>
    Private Sub FlxConsumption_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxConsumption.Enter
        HLinkSaveConsumptoin.Enabled = True
    End Sub
    Private Sub FlxConsumption_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxConsumption.Leave
        HLinkSaveConsumptoin.Enabled = False
    End Sub

#End Region

#Region "SAVE PROCESS EVENTS"
    ''' <summary>
    ''' Each step runs only if the previous one succeeded: a master id of 0 stops the save, and the
    ''' form is reset for a new voucher only when SaveTransactions returns True.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Dim mst_id As Integer = 0
        If ValidateVoucher() Then
            mst_id = SaveproductionMaster()
            If mst_id > 0 Then
                If SaveTransactions(mst_id) Then PrepareToNewVoucher()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the checks in order; the first failure shows a message, moves focus to the offending
    ''' control and returns False, so later checks are not reached.
    ''' </summary>
    Private Function ValidateVoucher() As Boolean
        Dim validationpassed As Boolean = False
        Try
            If SearchLukup_Prod.EditValue <= 0 Then
                XtraMessageBox.Show("Invalid Produced at account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                SearchLukup_Prod.Select()
                Exit Function
            End If

            If SearchLukup_Consum.EditValue <= 0 Then
                XtraMessageBox.Show("Invalid Consumed from account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                SearchLukup_Consum.Select()
                Exit Function
            End If

            'Validating transaction date
            If Not validator.ValidateTrasactionDate(TxtDate.Text, company_id, mysql_conn, 0, True, False, True) Then
                TxtDate.SelectAll()
                Exit Function
            End If

            'Checking Duplicate VouceherNo
            If comn_func.CheckDuplicateVoucher(CInt(TxtVoucher.EditValue), company_id, menu_type, 0, CInt(TxtVoucher.Tag), mysql_conn) > 0 Then
                XtraMessageBox.Show("Duplicate voucher number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                TxtVoucher.Select() : Exit Function
            End If

            ' The total in TxtProQty must be above zero; focus goes to the first production row's
            ' item column.
            If Val(TxtProQty.Text) <= 0 Then
                XtraMessageBox.Show("Invalid production KG.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                FlxProduction.Select()
                FlxProduction.Row = 1
                FlxProduction.Col = pro_col.item
                Exit Function
            End If

            If Not CheckConsumptionEntries() Then
                XtraMessageBox.Show("Some consumption entries are missing. Always save cosumption entries with using Esc key after entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                FlxProduction.Select()
                FlxProduction.Col = pro_col.item
                Exit Function
            End If
            validationpassed = True

        Catch ex As Exception
            XtraMessageBox.Show("[ValidateVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return validationpassed
    End Function
    ''' <summary>
    ''' Returns True only when at least one valid production row exists and every valid production
    ''' row has one or more buffered consumption lines.
    ''' </summary>
    Private Function CheckConsumptionEntries() As Boolean
        Dim ConsumptionRows() As DataRow = Nothing
        Dim ProductionRowID As Integer = 0
        ' Starting False means a grid with no valid production row also fails, e.g. all rows with
        ' kg 0 return False.
        CheckConsumptionEntries = False
        Try
            With FlxProduction
                For i As Integer = 1 To .Rows.Count - 1
                    If .Item(i, pro_col.kg) > 0 And .Item(i, pro_col.item_id) > 0 Then
                        ProductionRowID = CInt(.Item(i, pro_col.pro_row_id))
                        ' Matches on the buffer's pro_row_id, the same key
                        ' SaveConsumptionDataTable writes and LoadConsumptionDataTable reads.
                        ConsumptionRows = dTble_Consume.Select("pro_row_id='" & ProductionRowID & "'")
                        ' Stops at the first valid production row without consumption; earlier
                        ' rows having lines does not change the False result.
                        If ConsumptionRows.Length = 0 Then
                            CheckConsumptionEntries = False
                            Exit For
                        Else
                            CheckConsumptionEntries = True
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            CheckConsumptionEntries = False
            XtraMessageBox.Show("[CheckConsumptionEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ConsumptionRows = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes the voucher header and returns its id, or 0 on failure; BtnSave_Click relies on that
    ''' 0 to skip saving transactions.
    ''' </summary>
    Private Function SaveproductionMaster() As Integer
        ' A Tag of 0, or one Val cannot read as a number, means a new voucher.
        Dim mstid As Integer = Val(TxtVoucher.Tag)
        Dim str_sql As String = ""
        Try
            If mstid = 0 Then
                ' The new id comes from GetMaxNo on the trnasid column and is used both in the
                ' insert and as the return value.
                mstid = comn_func.GetMaxNo("ppfab_pro_mst", "trnasid", mysql_conn, "")
                ' Each statement carries its own commit in the same command text.
                str_sql = "insert into ppfab_pro_mst " _
                    & "(trnasid,coid,menutype,vhno,refno,vhdt,pro_acid,con_acid,rmks) " _
                    & "values (@trnasid,@coid,@menutype,@vhno,@refno,@vhdt,@pro_acid,@con_acid,@rmks); " _
                    & "commit; "
            Else
                str_sql = "update ppfab_pro_mst set " _
                    & "coid=@coid," _
                    & "menutype=@menutype," _
                    & "vhno=@vhno," _
                    & "refno=@refno," _
                    & "vhdt=@vhdt," _
                    & "pro_acid=@pro_acid," _
                    & "con_acid=@con_acid," _
                    & "rmks=@rmks " _
                    & "where (trnasid=@trnasid); " _
                    & "commit;"
            End If
            Using cmd As New MySqlCommand(str_sql, mysql_conn)
                cmd.Parameters.AddWithValue("@trnasid", mstid)
                cmd.Parameters.AddWithValue("@coid", company_id)
                cmd.Parameters.AddWithValue("@menutype", menu_type)
                cmd.Parameters.AddWithValue("@vhno", TxtVoucher.EditValue)
                cmd.Parameters.AddWithValue("@refno", TxtRefNo.Text.Trim)
                ' The date text is parsed with the current culture and sent as yyyy/MM/dd; text
                ' that does not parse throws, so the method returns 0.
                cmd.Parameters.AddWithValue("@vhdt", Date.Parse(TxtDate.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@pro_acid", SearchLukup_Prod.EditValue)
                cmd.Parameters.AddWithValue("@con_acid", SearchLukup_Consum.EditValue)
                cmd.Parameters.AddWithValue("@rmks", TxtRemarks.Text.Trim)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Reset so the caller sees failure even when the id was already taken from GetMaxNo.
            mstid = 0
            XtraMessageBox.Show("[SaveproductionMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return mstid
    End Function
#End Region
End Class
