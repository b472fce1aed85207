' Handles in-grid editing, validation and saving of a work order that has two grids: service rows
' in FLX_SHORTDIS and item rows in FLX_ITEMDIS. The AfterEdit handlers move the cursor to the next
' column once a cell holds a usable value, and they keep amt equal to qty times rate. A shared
' BeforeEdit handler blocks edits to shaded columns. Saving runs from BTN_SAVE_Click through
' SaveData, which validates and then writes the master record, the current service row, and the
' item rows in that order. The master id kept in TXT_VOUCHR.Tag and each service row's id column
' decide whether a save inserts or updates, and ClearCtrls resets the master id.
Imports C1.Win.C1FlexGrid
Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub FLX_SHORTDIS_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_SHORTDIS.AfterEdit
        Dim flx As C1FlexGrid = FLX_SHORTDIS
        ' Only a non-empty or positive value moves the cursor on, so an invalid entry leaves the
        ' user in the same cell.
        Select Case e.Col
            Case _fcol_sdis.serno
                If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx.Col = e.Col + 1
            Case _fcol_sdis.dis
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            Case _fcol_sdis.unit
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            Case _fcol_sdis.qty
                ' Changing qty recomputes the amount from the display values: qty 4 and rate 25
                ' give amt 100. Both the recompute and the column move run only when qty is above
                ' zero.
                If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx(e.Row, _fcol_sdis.amt) = Val(flx.GetDataDisplay(e.Row, _fcol_sdis.qty)) * Val(flx.GetDataDisplay(e.Row, _fcol_sdis.rate)) : flx.Col = e.Col + 1
            Case _fcol_sdis.rate
                ' After a rate is entered, the cursor jumps straight to gst_slab rather than to
                ' the next column index.
                If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx(e.Row, _fcol_sdis.amt) = Val(flx.GetDataDisplay(e.Row, _fcol_sdis.qty)) * Val(flx.GetDataDisplay(e.Row, _fcol_sdis.rate)) : flx.Col = _fcol_sdis.gst_slab
            Case _fcol_sdis.gst_slab
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            ' Editing any column not listed, such as hsnc or the id columns, refreshes the item
            ' grid through LoadSubGridData.
            Case Else
                LoadSubGridData()
        End Select
    End Sub
    Private Sub FLX_SHORTDIS_CellButtonClick(sender As Object, e As RowColEventArgs) Handles FLX_SHORTDIS.CellButtonClick
        LoadSubGridData()
    End Sub
    ''' <summary>
    ''' Checks the service row in a fixed column order and stops at the first failure. That failing
    ''' cell gets focus so the user lands on it. It returns True only when every check passes.
    ''' </summary>
    Private Function ValidateMainRow(rowindex As Integer) As Boolean

        ValidateMainRow = False
        Try
            Dim flx As C1FlexGrid = FLX_SHORTDIS
            ' The ok flag is cleared first, so a row that fails any check is left marked 0. It is
            ' set to 1 only at the end.
            flx(rowindex, _fcol_sdis.ok) = 0
            If Val(flx.GetDataDisplay(rowindex, _fcol_sdis.serno)) = 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.serno : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_sdis.dis).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.dis : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_sdis.unit).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.unit : Exit Function
            If Val(flx.GetDataDisplay(rowindex, _fcol_sdis.qty)) <= 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.qty : Exit Function
            If Val(flx.GetDataDisplay(rowindex, _fcol_sdis.rate)) <= 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.rate : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_sdis.gst_slab).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.gst_slab : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_sdis.hsnc).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_sdis.hsnc : Exit Function
            Dim ids As String = flx.GetDataDisplay(rowindex, _fcol_sdis.hsnc)
            flx(rowindex, _fcol_sdis.ok) = 1 : ValidateMainRow = True

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateMainRow]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    Private Function ValidateSubRow(rowindex As Integer) As Boolean
        ValidateSubRow = False
        Try
            Dim flx As C1FlexGrid = FLX_ITEMDIS
            ' As with ValidateMainRow, the ok flag is reset before checking and set to 1 only
            ' after every column passes. Focus goes to the first failing cell.
            flx(rowindex, _fcol_items.ok) = 0
            If Val(flx.GetDataDisplay(rowindex, _fcol_items.serno)) = 0 Then flx.Row = rowindex : flx.Col = _fcol_items.serno : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_items.acod).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_items.acod : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_items.dis).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_items.dis : Exit Function
            If flx.GetDataDisplay(rowindex, _fcol_items.unit).Trim.Length = 0 Then flx.Row = rowindex : flx.Col = _fcol_items.unit : Exit Function
            If Val(flx.GetDataDisplay(rowindex, _fcol_items.qty)) <= 0 Then flx.Row = rowindex : flx.Col = _fcol_items.qty : Exit Function
            If Val(flx.GetDataDisplay(rowindex, _fcol_items.rate)) <= 0 Then flx.Row = rowindex : flx.Col = _fcol_items.rate : Exit Function
            ' A missing item id sends the cursor to the acod column, not to itemid, so the user
            ' re-enters the account code.
            If Val(flx.GetDataDisplay(rowindex, _fcol_items.itemid)) <= 0 Then flx.Row = rowindex : flx.Col = _fcol_items.acod : Exit Function
            flx(rowindex, _fcol_items.ok) = 1 : ValidateSubRow = True

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateSubRow]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' One handler serves both grids, so the sender is used rather than a fixed grid.
    ''' </summary>
    Private Sub FLX_SHORTDIS_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_ITEMDIS.BeforeEdit, FLX_SHORTDIS.BeforeEdit
        Dim flx As C1FlexGrid = sender
        With flx
            ' Columns whose display background equals back_color are treated as read-only and
            ' their edits are cancelled. The second test compares the grid's current column with
            ' the items grid's checkbox column index, whichever grid raised the event.
            If .Cols(e.Col).StyleDisplay.BackColor = back_color Then
                e.Cancel = True
            ElseIf .Col = _fcol_items.chkbox Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Builds a pipe-separated list of slab values in trnasid order, with a trailing pipe. For
    ''' example, rows 5 and 12 give "5|12|". An empty table gives "".
    ''' </summary>
    Private Function GetGSTSlabs() As String

        GetGSTSlabs = ""
        Dim sSql As String = ""
        Dim Data_Tbl As New DataTable
        Try
            Try
                sSql = "select slab from " & database_name & ".gstslbmst order by trnasid;"
                Data_Tbl = comon_func.GetData(sSql, mysql_conn, False)
                For Each dr As DataRow In Data_Tbl.Rows
                    GetGSTSlabs = GetGSTSlabs & dr.Item("slab").ToString & "|"
                Next
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTSlabs]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End Try
        Finally
            ' The Finally block disposes the table whether or not the query succeeded.
            If Not IsNothing(Data_Tbl) Then Data_Tbl.Dispose()
        End Try

    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' The attach prompt appears only when no order copy has been attached yet, which is shown
        ' by an empty Tag on the link.
        If HLINK_ATCH_COPY.Tag.ToString.Trim.Length = 0 Then If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to add order copy?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then AttachOrderCopy()
        If SaveData() = True Then
            ' No is the default here. Yes reloads the saved order by its number (the text as typed,
            ' e.g. WO-101, as LoadWorkOrderMaster matches wo_no) and opens a new service row; No
            ' clears the form.
            If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to add amendments?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then LoadWOData(TXT_ORDERNO.Text) : AddMainNewRow() Else ClearCtrls()
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new order. Setting TXT_VOUCHR.Tag to 0 makes the next SaveMasterData
    ''' insert rather than update. Setting Rows.Count to 1 leaves only the header row in each grid.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            RefreshData()
            selected_doc_file = ""
            BTN_CLOSE.Text = "Close [Alt+C]"
            HLINK_ATCH_COPY.Text = "Attach Order Copy [Ctrl+H]"
            HLINK_ATCH_COPY.ToolTip = "No document file selected"
            TXT_VOUCHR.Tag = 0
            edit_mode = False
            CMB_DEPAT.Text = ""
            TXT_SHRT_NAME.Text = ""
            TXT_ORDERNO.Text = ""
            TXT_CONPERSN.Text = ""
            FLX_SHORTDIS.Rows.Count = 1
            FLX_ITEMDIS.Rows.Count = 1
            TXT_ORDERNO.SelectAll() : TXT_ORDERNO.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub FLX_ITEMDIS_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_ITEMDIS.AfterEdit
        Dim flx As C1FlexGrid = FLX_ITEMDIS
        Select Case e.Col
            Case _fcol_items.serno
                If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx.Col = e.Col + 1
            Case _fcol_items.acod
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            Case _fcol_items.dis
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            Case _fcol_items.unit
                If flx.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then flx.Col = e.Col + 1
            Case _fcol_items.qty
                If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx(e.Row, _fcol_items.amt) = Val(flx.GetDataDisplay(e.Row, _fcol_items.qty)) * Val(flx.GetDataDisplay(e.Row, _fcol_items.rate)) : flx.Col = e.Col + 1
            ' In a single-line If, everything after Then depends on rate being above zero. So the
            ' amount recompute, the row validation and the new row all depend on it. A new item
            ' row is added only when the current row fully validates.
            Case _fcol_items.rate : If Val(flx.GetDataDisplay(e.Row, e.Col)) > 0 Then flx(e.Row, _fcol_items.amt) = Val(flx.GetDataDisplay(e.Row, _fcol_items.qty)) * Val(flx.GetDataDisplay(e.Row, _fcol_items.rate)) : If ValidateSubRow(e.Row) = True Then AddSubNewRow(True)
        End Select
    End Sub
    ''' <summary>
    ''' Returns True only when the master, the service row and the item rows all save. Any
    ''' validation failure stops the save before anything is written.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim sSql As String = "", wo_id As Integer = 0, short_id As String = ""
        Try
            If ValidateMaster() = False Then Exit Function
            If CheckMainGrid() = False Then Exit Function
            If CheckSubItemGrid() = False Then Exit Function
            wo_id = SaveMasterData()
            ' The new or existing master id is kept in TXT_VOUCHR.Tag, so a second save of the
            ' same order takes the update branch. If the service row step returns "", the master
            ' record stays written and SaveData returns False.
            If wo_id > 0 Then
                TXT_VOUCHR.Tag = wo_id
                short_id = SaveShortGridData(wo_id)
                If short_id.Trim.Length > 0 Then SaveData = SaveSubItemGridData(wo_id, short_id)
            End If

        Catch ex As Exception
            SaveData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the master id: the existing one from TXT_VOUCHR.Tag, or a new one from GetMaxNo when
    ''' the Tag is 0. On any exception it returns 0, which makes SaveData skip the grid saves.
    ''' </summary>
    Private Function SaveMasterData() As Integer

        SaveMasterData = Val(TXT_VOUCHR.Tag)
        Dim sSql As String = "", client_id As Integer = comon_func.GetCorporateClientID(CMB_CLIENTS.Text, mysql_conn), doc_file As String = ""

        Try
            ' The attached document is handed to CopyImage with the order number and folder. The
            ' name it returns is what gets stored in wo_doc_file.
            doc_file = comon_func.CopyImage(Me.HLINK_ATCH_COPY.Tag, Me.TXT_ORDERNO.Text, Me.doc_folder, Me.selected_doc_file)
            If SaveMasterData = 0 Then
                SaveMasterData = comon_func.GetMaxNo("defaultsas.cor_wo", "id", mysql_conn, "")
                ' The statement text ends with its own commit, executed in the same command.
                sSql = "insert into defaultsas.cor_wo " + _
                                "(id,book_id,client_id,dep_name,shrt_name,wo_no,wo_dt,wo_val_dt,person,mob_no,wo_doc_file) " + _
                        "values " + _
                                "(@id,@book_id,@client_id,@dep_name,@shrt_name,@wo_no,@wo_dt,@wo_val_dt,@person,@mob_no,@wo_doc_file); commit;"
            Else
                sSql = "update defaultsas.cor_wo set " + _
                            "book_id=@book_id,client_id=@client_id,dep_name=@dep_name,shrt_name=@shrt_name,wo_no=@wo_no,wo_dt=@wo_dt,wo_val_dt=@wo_val_dt,person=@person,mob_no=@mob_no,wo_doc_file=@wo_doc_file " + _
                        "where (id=@id); commit;"
            End If

            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sSql, mysql_conn)
                cmd.Parameters.AddWithValue("@id", SaveMasterData)
                cmd.Parameters.AddWithValue("@book_id", book_acid)
                cmd.Parameters.AddWithValue("@client_id", client_id)
                cmd.Parameters.AddWithValue("@dep_name", CMB_DEPAT.Text.Trim)
                cmd.Parameters.AddWithValue("@shrt_name", TXT_SHRT_NAME.Text.Trim)
                cmd.Parameters.AddWithValue("@wo_no", TXT_ORDERNO.Text.Trim)
                ' Both dates are parsed from the text boxes using the current culture and sent as
                ' yyyy/MM/dd strings. Text that does not parse throws, and control drops to the
                ' Catch block.
                cmd.Parameters.AddWithValue("@wo_dt", Date.Parse(TXT_WO_DT.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@wo_val_dt", Date.Parse(TXT_DT_VALID.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@person", TXT_CONPERSN.Text.Trim)
                ' The mobile number is always saved as an empty string here.
                cmd.Parameters.AddWithValue("@mob_no", "")
                cmd.Parameters.AddWithValue("@wo_doc_file", doc_file)
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            SaveMasterData = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveMasterData]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Saves only the row the cursor is on in FLX_SHORTDIS, not every service row, and returns that
    ''' row's id. It returns "" when the cursor is on the header row (index 0) or when the write
    ''' fails.
    ''' </summary>
    Private Function SaveShortGridData(wo_id As Integer) As String

        SaveShortGridData = ""
        Dim sSql As String = "", row_ind As Integer = FLX_SHORTDIS.Row, gst_slb_id As Integer = 0, order As Integer = 0
        Try
            If row_ind > 0 Then
                Dim flx As C1FlexGrid = FLX_SHORTDIS
                SaveShortGridData = flx.GetDataDisplay(row_ind, _fcol_sdis.id)
                ' An empty id cell marks the row as unsaved. A new id is then built and the row is
                ' inserted; otherwise the row is updated by its id.
                If SaveShortGridData.Trim.Length = 0 Then
                    order = comon_func.GetMaxNo("defaultsas.cor_wo_shrt", "srno", mysql_conn, "wo_id=" & wo_id)
                    ' The id is the master id padded to eight digits, a dash, and the order number
                    ' padded to three digits. For example, wo_id 42 and order 3 give
                    ' "00000042-003".
                    SaveShortGridData = Format(wo_id, Replace(Space(8), " ", "0")) & "-" & Format(order, Replace(Space(3), " ", "0"))
                    sSql = "insert into defaultsas.cor_wo_shrt " + _
                                    "(id,wo_id,srno,service_no,description,unit,qty,rate,amt,gst_perc,hsn,gst_slab,gst_slb_id,db_name,ac_year) " + _
                            "values " + _
                                    "(@id,@wo_id,@srno,@service_no,@description,@unit,@qty,@rate,@amt,@gst_perc,@hsn,@gst_slab,@gst_slb_id,@db_name,@ac_year); commit; "
                Else
                    sSql = "update defaultsas.cor_wo_shrt set " + _
                                    "wo_id=@wo_id,srno=@srno,service_no=@service_no,description=@description,unit=@unit,qty=@qty,rate=@rate,amt=@amt,gst_perc=@gst_perc,hsn=@hsn,gst_slab=@gst_slab,gst_slb_id=@gst_slb_id,db_name=@db_name,ac_year=@ac_year " + _
                            "where (id=@id); commit;"
                End If

                ' The slab text in the grid is turned into a slab id before the command is built.
                ' The text and the id are both stored.
                gst_slb_id = comon_func.GetGSTSlabID(flx.GetDataDisplay(row_ind, _fcol_sdis.gst_slab), mysql_conn)
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sSql, mysql_conn)
                    cmd.Parameters.AddWithValue("@id", SaveShortGridData)
                    cmd.Parameters.AddWithValue("@wo_id", wo_id)
                    cmd.Parameters.AddWithValue("@srno", Val(flx.GetDataDisplay(row_ind, _fcol_sdis.srno)))
                    cmd.Parameters.AddWithValue("@service_no", Val(flx.GetDataDisplay(row_ind, _fcol_sdis.serno)))
                    cmd.Parameters.AddWithValue("@description", flx.GetDataDisplay(row_ind, _fcol_sdis.dis).Trim)
                    cmd.Parameters.AddWithValue("@unit", flx.GetDataDisplay(row_ind, _fcol_sdis.unit))
                    cmd.Parameters.AddWithValue("@qty", Val(flx.GetDataDisplay(row_ind, _fcol_sdis.qty)))
                    cmd.Parameters.AddWithValue("@rate", Val(flx.GetDataDisplay(row_ind, _fcol_sdis.rate)))
                    cmd.Parameters.AddWithValue("@amt", Val(flx.GetDataDisplay(row_ind, _fcol_sdis.amt)))
                    ' gst_perc is always written as 0. The slab is carried by gst_slab and
                    ' gst_slb_id instead.
                    cmd.Parameters.AddWithValue("@gst_perc", 0)
                    cmd.Parameters.AddWithValue("@hsn", flx.GetDataDisplay(row_ind, _fcol_sdis.hsnc))
                    cmd.Parameters.AddWithValue("@gst_slab", flx.GetDataDisplay(row_ind, _fcol_sdis.gst_slab))
                    cmd.Parameters.AddWithValue("@gst_slb_id", gst_slb_id)
                    cmd.Parameters.AddWithValue("@db_name", database_name.ToLower)
                    cmd.Parameters.AddWithValue("@ac_year", ac_year)
                    cmd.ExecuteNonQuery()
                    ' The id is written back into the grid after the command runs. A later save of
                    ' the same row then finds a non-empty id and updates instead of inserting
                    ' again.
                    flx(row_ind, _fcol_sdis.id) = SaveShortGridData
                End Using
            End If

        Catch ex As Exception
            ' On failure the id is returned as "", so SaveData does not go on to save item rows
            ' under it.
            SaveShortGridData = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveShortGridData]" + vbNewLine + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
End Class
