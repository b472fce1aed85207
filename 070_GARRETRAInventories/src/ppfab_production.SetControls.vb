' Prepares a two-grid voucher form and tears it down again. SetControls resets the voucher state,
' binds two location lookups, defines three in-memory tables and gives both flex grids the same
' 12-column layout, addressed through the pro_col indexes, before loading the item lists.
' SetGridColumnWidth stretches the remarks column to fill each grid and blanks every data row,
' numbering rows and seeding a row id per grid. CloseMe releases the tables, helpers and
' connection and runs from FormClosing, which BtnClose reaches unless its caption marks a voucher
' in progress.
Imports System.ComponentModel
Imports DevExpress.XtraEditors

Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every step succeeds and LoadProductList also succeeds; any exception
    ''' shows a message tagged with the method name and returns False. The DataTable column adds
    ''' throw on a second call against the same tables, because the column names already exist.
    ''' </summary>
    Private Function SetControls() As Boolean
        SetControls = False
        Try
            ' Delete is disabled and the two voucher serials and the voucher tag are zeroed
            ' together, so the form starts with no voucher loaded.
            BtnDelete.Enabled = False
            production_srno = 0
            consumption_srno = 0
            TxtVoucher.Tag = 0
            TxtDate.EditValue = Date.Now
            ' Applies the shared flex grid appearance to the form, with read_only_color as the
            ' colour for read-only cells.
            services.SetFlexGridAppearance(Me, read_only_color, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            TabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' With tab headers hidden, the user cannot switch pages by clicking; only code can
            ' change the page.
            TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            Tvcol_pro_location.FieldName = "location"
            ' Each lookup gets its own fetch of LOCATION-type accounts. It shows the "location"
            ' column and returns the "trnasid" column as its value.
            SearchLukup_Prod.Properties.DataSource = comn_func.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.LOCATION, company_id, mysql_conn, False)
            SearchLukup_Prod.Properties.DisplayMember = "location"
            SearchLukup_Prod.Properties.ValueMember = "trnasid"
            Tvcol_con_location.FieldName = "location"
            SearchLukup_Consum.Properties.DataSource = comn_func.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.LOCATION, company_id, mysql_conn, False)
            SearchLukup_Consum.Properties.DisplayMember = "location"
            SearchLukup_Consum.Properties.ValueMember = "trnasid"

            ' Every column has a DefaultValue, so new rows start with 0 or "" instead of DBNull.
            ' The pro_row_id and con_row_id columns match the hidden id columns of the grids.
            dTble_Consume.Columns.Add("pro_row_id", GetType(Integer)).DefaultValue = 0
            dTble_Consume.Columns.Add("con_row_id", GetType(Integer)).DefaultValue = 0
            dTble_Consume.Columns.Add("item", GetType(String)).DefaultValue = ""
            dTble_Consume.Columns.Add("batch", GetType(String)).DefaultValue = ""
            dTble_Consume.Columns.Add("kg", GetType(Double)).DefaultValue = 0
            dTble_Consume.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            dTble_Consume.Columns.Add("per", GetType(String)).DefaultValue = ""
            dTble_Consume.Columns.Add("rate", GetType(Double)).DefaultValue = 0
            dTble_Consume.Columns.Add("amt", GetType(Double)).DefaultValue = 0
            dTble_Consume.Columns.Add("rmks", GetType(String)).DefaultValue = ""
            dTble_Consume.Columns.Add("item_id", GetType(Integer)).DefaultValue = 0

            ' Produced-roll table: each roll carries its item_id and the pro_row_id of the
            ' production grid row it belongs to.
            dTble_Pro_Rolls.Columns.Add("roll", GetType(String)).DefaultValue = ""
            dTble_Pro_Rolls.Columns.Add("rollno", GetType(Integer)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("sizes", GetType(Integer)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("unit", GetType(String)).DefaultValue = ""
            dTble_Pro_Rolls.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("gr_weight", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("tr_weight", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("net_weight", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("avg_kg", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("avg_gram", GetType(Double)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("loom_no", GetType(String)).DefaultValue = ""
            dTble_Pro_Rolls.Columns.Add("rmks", GetType(String)).DefaultValue = ""
            dTble_Pro_Rolls.Columns.Add("item_id", GetType(Integer)).DefaultValue = 0
            dTble_Pro_Rolls.Columns.Add("pro_row_id", GetType(Integer)).DefaultValue = 0

            ' Consumed-roll table: same columns as the produced-roll table, plus con_row_id and
            ' the parent item id and trnasid that tie a consumed roll back to its source.
            dTble_Con_Rolls.Columns.Add("roll", GetType(String)).DefaultValue = ""
            dTble_Con_Rolls.Columns.Add("rollno", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("sizes", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("unit", GetType(String)).DefaultValue = ""
            dTble_Con_Rolls.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("gr_weight", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("tr_weight", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("net_weight", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("avg_kg", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("avg_gram", GetType(Double)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("loom_no", GetType(String)).DefaultValue = ""
            dTble_Con_Rolls.Columns.Add("rmks", GetType(String)).DefaultValue = ""
            dTble_Con_Rolls.Columns.Add("item_id", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("pro_row_id", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("con_row_id", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("parent_item_id", GetType(Integer)).DefaultValue = 0
            dTble_Con_Rolls.Columns.Add("parent_trnasid", GetType(String)).DefaultValue = ""

            ' These indexes serve both grids, so they must stay within 0 to 11 to match Cols.Count
            ' = 12 below. They must be set before either grid is configured, because every
            ' Cols(...) call reads them.
            With pro_col
                .srno = 0
                .item = 1
                .batch = 2
                .kg = 3
                .qty = 4
                .per = 5
                .rate = 6
                .amt = 7
                .rmks = 8
                .item_id = 9
                .pro_row_id = 10
                .con_row_id = 11
            End With
            'SET FLEX PRODUCTION
            With FlxProduction
                ' 101 rows give one fixed header row plus data rows 1 to 100, the range
                ' SetGridColumnWidth fills.
                .Rows.Count = 101
                .Rows.Fixed = 1
                .Cols.Count = 12
                ' The single fixed column is column 0, the serial-number column.
                .Cols.Fixed = 1
                .Cols(pro_col.srno).Caption = "SR NO"
                .Cols(pro_col.item).Caption = "PRODUCT"
                .Cols(pro_col.batch).Caption = "BATCH"
                .Cols(pro_col.kg).Caption = "KG"
                .Cols(pro_col.qty).Caption = "MTRS"
                .Cols(pro_col.per).Caption = "UNIT"
                .Cols(pro_col.rate).Caption = "RATE"
                .Cols(pro_col.amt).Caption = "AMOUNT"
                .Cols(pro_col.rmks).Caption = "DISCRIPTION/REMARKS"
                .Cols(pro_col.item_id).Caption = "ITEM_ID"
                .Cols(pro_col.pro_row_id).Caption = "PRO_ROW_ID"
                .Cols(pro_col.con_row_id).Caption = "CON_ROW_ID"
                .Cols(pro_col.srno).Width = 50
                .Cols(pro_col.item).Width = 250
                .Cols(pro_col.batch).Width = 100
                .Cols(pro_col.kg).Width = 90
                .Cols(pro_col.qty).Width = 90
                .Cols(pro_col.per).Width = 70
                .Cols(pro_col.rate).Width = 90
                .Cols(pro_col.amt).Width = 100
                .Cols(pro_col.rmks).Width = 100
                ' Typing the numeric columns as Double makes the grid parse entries as numbers.
                ' Quantities and rates show three decimals and the amount shows two.
                .Cols(pro_col.kg).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.kg).StyleNew.Format = "0.000"
                .Cols(pro_col.qty).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.qty).StyleNew.Format = "0.000"
                .Cols(pro_col.rate).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.rate).StyleNew.Format = "0.000"
                .Cols(pro_col.amt).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.amt).StyleNew.Format = "0.00"
                ' Only the amount column gets read_only_color, marking it as computed rather than
                ' typed.
                .Cols(pro_col.amt).StyleNew.BackColor = read_only_color
                .Cols(pro_col.srno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(pro_col.item).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(pro_col.rmks).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' LoadUnits returns a pipe-separated string, which the grid shows as a drop-down
                ' list in the unit column.
                .Cols(pro_col.per).StyleNew.ComboList = LoadUnits()
                ' The id columns stay in the grid but are hidden, so each row can keep its keys
                ' without showing them.
                .Cols(pro_col.item_id).Visible = False
                .Cols(pro_col.pro_row_id).Visible = False
                .Cols(pro_col.con_row_id).Visible = False
            End With
            'SET FLEX CONSUMPTION
            With FlxConsumption
                ' The consumption grid reuses the pro_col indexes and the same captions, widths
                ' and formats, so both grids keep identical column positions.
                .Rows.Count = 101
                .Rows.Fixed = 1
                .Cols.Count = 12
                .Cols.Fixed = 1
                .Cols(pro_col.srno).Caption = "SR NO"
                .Cols(pro_col.item).Caption = "PRODUCT"
                .Cols(pro_col.batch).Caption = "BATCH"
                .Cols(pro_col.kg).Caption = "KG"
                .Cols(pro_col.qty).Caption = "MTRS"
                .Cols(pro_col.per).Caption = "UNIT"
                .Cols(pro_col.rate).Caption = "RATE"
                .Cols(pro_col.amt).Caption = "AMOUNT"
                .Cols(pro_col.rmks).Caption = "DISCRIPTION/REMARKS"
                .Cols(pro_col.item_id).Caption = "ITEM_ID"
                .Cols(pro_col.pro_row_id).Caption = "PRO_ROW_ID"
                .Cols(pro_col.con_row_id).Caption = "CON_ROW_ID"
                .Cols(pro_col.srno).Width = 50
                .Cols(pro_col.item).Width = 250
                .Cols(pro_col.batch).Width = 100
                .Cols(pro_col.kg).Width = 90
                .Cols(pro_col.qty).Width = 90
                .Cols(pro_col.per).Width = 70
                .Cols(pro_col.rate).Width = 90
                .Cols(pro_col.amt).Width = 100
                .Cols(pro_col.rmks).Width = 100
                .Cols(pro_col.kg).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.kg).StyleNew.Format = "0.000"
                .Cols(pro_col.qty).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.qty).StyleNew.Format = "0.000"
                .Cols(pro_col.rate).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.rate).StyleNew.Format = "0.000"
                .Cols(pro_col.amt).StyleNew.DataType = GetType(System.Double)
                .Cols(pro_col.amt).StyleNew.Format = "0.00"
                .Cols(pro_col.amt).StyleNew.BackColor = read_only_color
                .Cols(pro_col.srno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(pro_col.item).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(pro_col.rmks).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(pro_col.per).StyleNew.ComboList = LoadUnits()
                .Cols(pro_col.item_id).Visible = False
                .Cols(pro_col.pro_row_id).Visible = False
                .Cols(pro_col.con_row_id).Visible = False
            End With

            ' The final result depends on the product list load; a failure there returns False
            ' even though the layout above is complete.
            SetControls = LoadProductList()
        Catch ex As Exception
            SetControls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetControls]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function
    ''' <summary>
    ''' Builds the unit list in upper case, one entry per unitmst row, each followed by a pipe. For
    ''' units kg and mtr the result is "KG|MTR|". With no rows the result is "".
    ''' </summary>
    Private Function LoadUnits() As String
        LoadUnits = ""
        Dim sql_command As String = ""
        Dim dTble_Grid As New DataTable
        Try
            sql_command = "select upper(unit) as unit from unitmst order by unit;"
            dTble_Grid = comn_func.GetData(sql_command, mysql_conn, False)
            For Each data_row As DataRow In dTble_Grid.Rows
                LoadUnits &= data_row("unit") & "|"
            Next
        Catch ex As Exception
            ' On failure the function returns "", so the unit column gets no list entries.
            LoadUnits = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadUnits]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Disposes the query table whether or not the read succeeded.
            If Not IsNothing(dTble_Grid) Then dTble_Grid.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fills the item drop-down of both grids from itemmaster and returns True only when the read
    ''' and both assignments complete.
    ''' </summary>
    Private Function LoadProductList() As Boolean
        LoadProductList = False
        ' Unlike LoadUnits, this string starts with a pipe. Items a and b give "|A|B|".
        Dim Values As String = "|"
        Dim sql_command As String = ""
        Dim dTble_Grid As New DataTable
        Try
            ' Both lists are cleared first, so a failed query leaves empty lists rather than the
            ' previous ones.
            FlxProduction.Cols(pro_col.item).StyleNew.ComboList = ""
            FlxConsumption.Cols(pro_col.item).StyleNew.ComboList = ""
            sql_command = "select upper(itemname) as item from itemmaster order by itemname;"
            dTble_Grid = comn_func.GetData(sql_command, mysql_conn, False)
            For Each data_row As DataRow In dTble_Grid.Rows
                Values &= data_row("item") & "|"
            Next
            ' Both grids get the same string, so production and consumption offer the same
            ' products.
            FlxProduction.Cols(pro_col.item).StyleNew.ComboList = Values
            FlxConsumption.Cols(pro_col.item).StyleNew.ComboList = Values
            LoadProductList = True
        Catch ex As Exception
            LoadProductList = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadProductList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dTble_Grid) Then dTble_Grid.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sizes the remarks column to take the width left over in each grid, then resets all 100 data
    ''' rows of both grids. Any rows already entered are cleared.
    ''' </summary>
    Private Sub SetGridColumnWidth()
        Dim col_total As Integer = 0
        Dim resize_col As Integer = pro_col.rmks
        Try
            With FlxProduction
                For icol As Integer = 0 To .Cols.Count - 1
                    ' Hidden columns are skipped, so the hidden id columns do not reduce the space
                    ' given to remarks. In the production grid the visible widths are
                    ' 50+250+100+90+90+70+90+100 = 840; a 1200-wide grid then gives remarks
                    ' 1200-840-20 = 340.
                    If .Cols(icol).Visible Then
                        If icol <> resize_col Then col_total += .Cols(icol).Width
                    End If
                Next
                .Cols(resize_col).Width = .Width - col_total - 20
                ' Row 0 is the fixed header, so the loop starts at 1. The serial number is the row
                ' index itself.
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, pro_col.srno) = i
                    .Item(i, pro_col.item) = ""
                    .Item(i, pro_col.batch) = ""
                    .Item(i, pro_col.kg) = 0
                    .Item(i, pro_col.qty) = 0
                    .Item(i, pro_col.rate) = 0
                    .Item(i, pro_col.amt) = 0
                    .Item(i, pro_col.per) = ""
                    .Item(i, pro_col.rmks) = ""
                    .Item(i, pro_col.item_id) = 0
                    ' In the production grid each row's pro_row_id equals its row number and
                    ' con_row_id is 0. The consumption grid below does the reverse.
                    .Item(i, pro_col.pro_row_id) = i
                    .Item(i, pro_col.con_row_id) = 0
                Next
            End With
            ' The total is reset so the consumption grid is measured on its own columns.
            col_total = 0
            With FlxConsumption
                For icol As Integer = 0 To .Cols.Count - 1
                    If .Cols(icol).Visible Then
                        If icol <> resize_col Then col_total += .Cols(icol).Width
                    End If
                Next
                .Cols(resize_col).Width = .Width - col_total - 20
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, pro_col.srno) = i
                    .Item(i, pro_col.item) = ""
                    .Item(i, pro_col.batch) = ""
                    .Item(i, pro_col.kg) = 0
                    .Item(i, pro_col.qty) = 0
                    .Item(i, pro_col.rate) = 0
                    .Item(i, pro_col.amt) = 0
                    .Item(i, pro_col.per) = ""
                    .Item(i, pro_col.rmks) = ""
                    .Item(i, pro_col.item_id) = 0
                    .Item(i, pro_col.pro_row_id) = 0
                    ' Consumption rows number themselves in con_row_id, so rows of the two grids
                    ' can be told apart by which id is non-zero.
                    .Item(i, pro_col.con_row_id) = i
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGridColumnWidth]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Runs from FormClosing. It drops the helper references and disposes the three tables before
    ''' the form itself is disposed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comn_func = Nothing
            validator = Nothing
            If Not IsNothing(dTble_Consume) Then dTble_Consume.Dispose()
            If Not IsNothing(dTble_Pro_Rolls) Then dTble_Pro_Rolls.Dispose()
            If Not IsNothing(dTble_Con_Rolls) Then dTble_Con_Rolls.Dispose()
            ' The form is disposed only after its own FormClosing event has finished. A form that
            ' was never shown (SetControls failed) has no handle to post to and is disposed at once.
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(Sub() Me.Dispose(True))) Else Me.Dispose(True)
            ' Stops the runtime from running a finalizer for the form, since disposal is handled
            ' here.
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State <> ConnectionState.Closed Then mysql_conn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every close, including Me.Close from BtnClose, goes through CloseMe.
    ''' </summary>
    Private Sub ppfab_production_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        ' The button caption serves as the mode flag: "Cancel [F9]" means a voucher is in
        ' progress. In that case the click resets the form through PrepareToNewVoucher, disables
        ' delete and restores the caption, so the next click closes the form.
        If BtnClose.Text = "Cancel [F9]" Then
            Call PrepareToNewVoucher()
            BtnDelete.Enabled = False
            BtnClose.Text = "Close [F9]"
        Else
            Me.Close()
        End If
    End Sub
End Class
