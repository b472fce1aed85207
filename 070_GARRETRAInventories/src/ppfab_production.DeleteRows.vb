Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Enums & Structures"
    Structure Pro_cols
        Dim srno, item, batch, kg, qty, per, rate, amt, rmks, item_id As Integer, pro_row_id, con_row_id As Integer
    End Structure
#End Region
#Region "Deletion Functionality"

    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Dim Qrystr As String = ""
        ' The Tag holds the master id. An empty Tag converts to 0, and the deletes then match no
        ' voucher.
        Dim mst_id As Integer = CType(TxtVoucher.Tag, Integer)
        Try
            ' The default button is No, so pressing Enter on the prompt keeps the voucher.
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' All four deletes go in one batch inside a single transaction, committed once at
                ' the end. If a statement fails, the transaction is rolled back.
                Qrystr = "start transaction; delete from ppfab_pro_mst where (trnasid=" & mst_id & ");" & _
                               "delete from ppfab_pro_trans where (pro_mst_id=" & mst_id & ");" & _
                               "delete from ppfab_pro_rolls where (pro_mst_id=" & mst_id & ");" & _
                               "delete from ppfab_con_rolls where (pro_mst_id=" & mst_id & "); commit;"
                If comn_func.ExecuteQry(Qrystr, mysql_conn) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Voucher has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' The form is reset only when the query reports success. After a failure the
                    ' voucher stays on screen.
                    PrepareToNewVoucher()
                Else
                    comn_func.ExecuteQry("rollback;", mysql_conn)
                End If
            Else
                TxtVoucher.Select()
                TxtVoucher.Focus()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete Voucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    'Shift+Del To Delete Current Row
    Private Sub FlxProduction_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlxProduction.KeyDown
        ' Only Shift+Del reacts here. Adding Ctrl or Alt does nothing.
        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Delete Then
            DeleteProductionRow()
        End If
    End Sub

    Private Sub DeleteProductionRow()
        Dim row_no As Integer = FlxProduction.Row
        Dim pro_row_id As Integer = 0
        Try
            ' Row 0 and below is skipped, so the grid header is never removed.
            If row_no > 0 Then
                pro_row_id = CType(FlxProduction.Item(row_no, pro_col.pro_row_id), Integer)

                If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this production row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' First Accept Changes In Original Consume Datatable
                    dTble_Consume.AcceptChanges()

                    'Remove Concerned Rows From Datatable... 
                    For Each dRow As DataRow In dTble_Consume.Rows
                        ' The table was just accepted, so Delete only marks each row as deleted.
                        ' The collection does not change during the For Each loop, and the next
                        ' AcceptChanges removes the marked rows.
                        If dRow("pro_row_id") = pro_row_id Then dRow.Delete()
                    Next

                    'Accept Changes In Consume Datatable... Now Sure Consume Datatable Contains All Rows Except Those WHo's Pro Row Id Is Passed..
                    dTble_Consume.AcceptChanges()

                    ' DEFINE LOOP ACCORDING TO ROLLS DATATABLE OF PRODUCTION
                    dTble_Pro_Rolls.AcceptChanges()
                    For Each dRow_Rolls As DataRow In dTble_Pro_Rolls.Rows
                        ' Same rule as the consume table: rows are only marked here and are
                        ' removed by AcceptChanges afterwards.
                        If dRow_Rolls("pro_row_id") = pro_row_id Then dRow_Rolls.Delete()
                    Next
                    dTble_Pro_Rolls.AcceptChanges()

                    'Remove Row From Production Grid
                    FlxProduction.Rows.Remove(row_no)
                    ' The consumption grid still shows the removed row's materials, so it is
                    ' cleared before reloading.
                    ClearConsumptionGrid()
                    ReArrangeGridSerials(FlxProduction)
                    FlxProduction.Row = 1

                    'Load First Row In Consumption Grid..
                    LoadConsumptionDataTable(CType(FlxProduction.Item(1, pro_col.pro_row_id), Integer))
                    FlxProduction.Col = pro_col.item
                    FlxProduction.Select()
                    FlxProduction.Focus()
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteProductionRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub DeleteConsumptionRow()
        Dim row_no As Integer = FlxConsumption.Row
        Dim item_id As Integer = 0
        Dim pro_row_id As Integer = 0
        Try
            If row_no > 0 Then
                item_id = CType(FlxConsumption.Item(row_no, pro_col.item_id), Integer)
                pro_row_id = CType(FlxProduction.Item(FlxProduction.Row, pro_col.pro_row_id), Integer)
                ' Warning Of Deletion Of Row..
                If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this consumption row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' First Accept Changes In Original Consume Datatable
                    dTble_Consume.AcceptChanges()

                    'Remove Concerned Rows From Datatable... 
                    For Each dRow As DataRow In dTble_Consume.Rows
                        ' The match is on item_id and the current production row, so only this
                        ' item's records under that production row are removed.
                        If dRow("item_id") = item_id AndAlso dRow("pro_row_id") = pro_row_id Then dRow.Delete()
                    Next

                    'Accept Changes In Consume Datatable... Now Sure Consume Datatable Contains All Rows Except Those WHo's Item Id Is Passed..
                    dTble_Consume.AcceptChanges()

                    'Remove Row From Consumption Grid
                    FlxConsumption.Rows.Remove(row_no)
                    ReArrangeGridSerials(FlxConsumption)
                    FlxConsumption.Row = 1

                    FlxConsumption.Col = pro_col.item
                    FlxConsumption.Select()
                    FlxConsumption.Focus()
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteConsumptionRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub ReArrangeGridSerials(ByVal flexgrid As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flexgrid
                ' Removing a row shrinks the grid. Setting the count back to 101 restores 100 data
                ' rows under the header. For example, after removing row 5, the rows below move
                ' up, a blank row 100 is added, and serials are rewritten 1 to 100.
                .Rows.Count = 101
                For srno As Integer = 1 To .Rows.Count - 1
                    .Item(srno, pro_col.srno) = srno
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteConsumptionRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


#End Region
End Class
