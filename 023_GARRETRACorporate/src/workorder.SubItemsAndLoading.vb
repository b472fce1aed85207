' Loads, validates and saves a work order on this form. A work order has a header record, a grid
' of summary lines (FLX_SHORTDIS) and, for the selected summary line, a grid of sub-items
' (FLX_ITEMDIS) stored in defaultsas.cor_wo_sub. LoadWOData drives loading: LoadWorkOrderMaster
' fills the header and puts the record id in TXT_VOUCHR.Tag, which LoadShortDetails and the
' duplicate-number check in ValidateMaster then read. Grid row 0 is the header, so every loop
' starts at row 1. Methods share mysql_conn and show exceptions in a message box tagged with their
' own name rather than rethrowing.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.IO
Imports GARRETRA.Common
Imports GARRETRA.Validators
Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the delete, every insert and the commit all succeed. Only grid rows
    ''' whose itemid reads above zero are written, so rows with no picked activity are dropped from
    ''' the table. wo_short_id is both the delete filter and the prefix of newly generated ids.
    ''' </summary>
    Private Function SaveSubItemGridData(ByVal wo_id As Integer, ByVal wo_short_id As String) As Boolean
        Dim retval As Boolean = False
        Dim qrystr As String = ""
        Dim Insert_cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim id_str As String = ""
        Dim srno As Integer = 0
        Try
            ' All rows of this summary line are deleted before any insert runs, in one transaction
            ' with the inserts that is committed only after every row is written. The
            ' grid is then written back in full, so grid rows removed by DeleteRow disappear from
            ' the table here.
            qrystr = "start transaction; delete from defaultsas.cor_wo_sub where (wo_id=" & wo_id & ") and (wo_shrt_id='" & MySqlHelper.EscapeString(If(wo_short_id, "")) & "');"
            comon_func.ExecuteQry(qrystr, mysql_conn)

            ' One parameterized command is reused for every row, so its parameters must be cleared
            ' after each execution or the next AddWithValue calls would add a second set of the
            ' same names.
            qrystr = "insert into defaultsas.cor_wo_sub (id,wo_id,wo_shrt_id,srno,service_no,act_code,description,unit,qty,rate,amt,item_id) values (@id,@wo_id,@wo_shrt_id,@srno,@service_no,@act_code,@description,@unit,@qty,@rate,@amt,@item_id);"
            Insert_cmd = New MySql.Data.MySqlClient.MySqlCommand
            With Insert_cmd
                .CommandText = qrystr
                .Connection = mysql_conn
            End With
            With Me.FLX_ITEMDIS
                For lopctr As Integer = 1 To .Rows.Count - 1
                    ' Val reads only the leading number of the displayed text, so an empty or
                    ' non-numeric itemid gives 0 and the row is skipped.
                    If Val(.GetDataDisplay(lopctr, _fcol_items.itemid)) > 0.0 Then
                        id_str = .GetDataDisplay(lopctr, _fcol_items.id)
                        If id_str.Trim.Length = 0 Then
                            ' A row with no id is new and gets a serial from GetMaxNo over this
                            ' summary line's rows. The id is the short id, a dash and the serial
                            ' padded to three digits: wo_short_id "A1" with srno 7 gives "A1-007",
                            ' and serials above 999 print in full. The loop then bumps srno until
                            ' no grid row or stored row uses the id.
                            srno = comon_func.GetMaxNo("defaultsas.cor_wo_sub", "srno", mysql_conn, "wo_shrt_id='" & MySqlHelper.EscapeString(If(wo_short_id, "")) & "'")
                            id_str = wo_short_id & "-" & srno.ToString("000")
                            Do While IsSubIdTaken(id_str)
                                srno = srno + 1
                                id_str = wo_short_id & "-" & srno.ToString("000")
                            Loop
                        Else
                            ' Rows loaded from the table keep their stored id. Their srno comes
                            ' from the grid, which DeleteRow renumbers 1..n, so it can differ from
                            ' the serial inside the id.
                            srno = Val(.GetDataDisplay(lopctr, _fcol_items.srno))
                        End If
                        ' Text columns are trimmed and numeric columns pass through Val, so a
                        ' blank qty, rate or amt is stored as 0.
                        Insert_cmd.Parameters.AddWithValue("@id", id_str)
                        Insert_cmd.Parameters.AddWithValue("@wo_id", wo_id)
                        Insert_cmd.Parameters.AddWithValue("@wo_shrt_id", wo_short_id)
                        Insert_cmd.Parameters.AddWithValue("@srno", srno)
                        Insert_cmd.Parameters.AddWithValue("@service_no", Val(.GetDataDisplay(lopctr, _fcol_items.serno)))
                        Insert_cmd.Parameters.AddWithValue("@act_code", .GetDataDisplay(lopctr, _fcol_items.acod).Trim)
                        Insert_cmd.Parameters.AddWithValue("@description", .GetDataDisplay(lopctr, _fcol_items.dis).Trim)
                        Insert_cmd.Parameters.AddWithValue("@unit", .GetDataDisplay(lopctr, _fcol_items.unit))
                        Insert_cmd.Parameters.AddWithValue("@qty", Val(.GetDataDisplay(lopctr, _fcol_items.qty)))
                        Insert_cmd.Parameters.AddWithValue("@rate", Val(.GetDataDisplay(lopctr, _fcol_items.rate)))
                        Insert_cmd.Parameters.AddWithValue("@amt", Val(.GetDataDisplay(lopctr, _fcol_items.amt)))
                        Insert_cmd.Parameters.AddWithValue("@item_id", Val(.GetDataDisplay(lopctr, _fcol_items.itemid)))

                        Insert_cmd.ExecuteNonQuery()
                        Insert_cmd.Parameters.Clear()
                    End If
                Next
            End With
            comon_func.ExecuteQry("commit;", mysql_conn)
            retval = True
        Catch ex As Exception
            retval = False
            ' Undoes the delete and any inserts already run, so a failed save leaves the rows this
            ' line had before.
            comon_func.ExecuteQry("rollback;", mysql_conn)
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveSubItemGridData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(Insert_cmd) = False Then
                Insert_cmd.Dispose()
            End If
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Looks at the grid before the table. This summary line's stored rows were deleted earlier in
    ''' the same save, but their ids remain in the grid waiting to be reinserted, so only the grid
    ''' check stops a generated id from clashing with one of them. A non-Nothing result from
    ''' IsEntryExist means the table already has that id.
    ''' </summary>
    Private Function IsSubIdTaken(ByVal id_str As String) As Boolean
        For lopctr As Integer = 1 To Me.FLX_ITEMDIS.Rows.Count - 1
            If Me.FLX_ITEMDIS.GetDataDisplay(lopctr, _fcol_items.id).Trim = id_str Then
                Return True
            End If
        Next
        Return IsNothing(comon_func.IsEntryExist("defaultsas.cor_wo_sub", "id", "id='" & MySqlHelper.EscapeString(id_str) & "'", mysql_conn)) = False
    End Function
    ''' <summary>
    ''' Runs its checks in order: the client resolves to an id above 0, department, short name and
    ''' order number are not blank, the order number is unused, and the date passes
    ''' ValidateTrasactionDate. The first failure selects that control and returns False without
    ''' showing a message.
    ''' </summary>
    Private Function ValidateMaster() As Boolean
        Dim retval As Boolean = False
        Try
            If (Me.comon_func.GetCorporateClientID(Me.CMB_CLIENTS.Text, Me.mysql_conn) <= 0) Then
                Me.CMB_CLIENTS.Select()
                Exit Try
            End If
            If Me.CMB_DEPAT.Text.Trim.Length = 0 Then
                Me.CMB_DEPAT.Select()
                Exit Try
            End If
            If TXT_SHRT_NAME.Text.Trim.Length = 0 Then
                TXT_SHRT_NAME.Select()
                Exit Try
            End If
            If TXT_ORDERNO.Text.Trim.Length = 0 Then
                TXT_ORDERNO.Select()
                Exit Try
            End If
            ''check for duplicate work order number.
            If IsNothing(comon_func.IsEntryExist("defaultsas.cor_wo", "id", "wo_no='" & MySqlHelper.EscapeString(TXT_ORDERNO.Text) & "' and id<>" & Val(TXT_VOUCHR.Tag), mysql_conn)) = False Then
                TXT_ORDERNO.Select()
                Exit Try
            End If

            'check for transaction date
            If (validator.ValidateTrasactionDate(TXT_WO_DT.EditValue, company_id, mysql_conn, 0, True, False, True) = False) Then
                TXT_WO_DT.Select()
                Exit Try
            End If

            retval = True
        Catch ex As Exception
            retval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Every summary row must have a nonzero ok flag. A grid holding only the header row passes.
    ''' </summary>
    Private Function CheckMainGrid() As Boolean
        Dim retval As Boolean = False
        Try
            With FLX_SHORTDIS
                For lopctr As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(lopctr, _fcol_sdis.ok)) = 0.0 Then
                        Exit Try
                    End If
                Next
            End With
            retval = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckMainGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' An item grid with only the header row fails. Rows without an item id are not checked, so a
    ''' grid of blank rows passes.
    ''' </summary>
    Private Function CheckSubItemGrid() As Boolean
        Dim retval As Boolean = False
        Try
            If Me.FLX_ITEMDIS.Rows.Count <= 1 Then
                Exit Try
            End If
            With Me.FLX_ITEMDIS
                For lopctr As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(lopctr, _fcol_items.itemid)) > 0.0 Then
                        If Val(.GetDataDisplay(lopctr, _fcol_items.ok)) = 0.0 Then
                            Exit Try
                        End If
                    End If
                Next
            End With
            retval = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckSubItemGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Returns False and leaves the form untouched when no order has this number; otherwise
    ''' ClearCtrls runs before any field is set. If several orders match, each one overwrites the
    ''' controls and the last row wins.
    ''' </summary>
    Private Function LoadWorkOrderMaster(ByVal wo_number As String) As Boolean
        Dim retval As Boolean = False
        Dim qrystr As String = ""
        Dim wo_dt As DataTable = New DataTable
        Dim doc_file_to_open As String = ""
        Try
            ' The left join keeps the order when no account matches its client_id, and ifnull
            ' turns the missing name into a single space.
            qrystr = "select worder.*,ifnull(concat(acmaster.acname,' [',acmaster.cityname,']'),space(1)) as clients from defaultsas.cor_wo worder left join " & database_name & ".accountmaster acmaster on (acmaster.trnasid=worder.client_id) where (worder.wo_no='" & MySqlHelper.EscapeString(If(wo_number, "")) & "');"
            wo_dt = comon_func.GetData(qrystr, mysql_conn, False)
            If wo_dt.Rows.Count > 0 Then
                Me.ClearCtrls()
                For Each dr As DataRow In wo_dt.Rows
                    With dr
                        ' Only clients is protected from NULL. A NULL in any other column fails
                        ' conversion to the control's text or date, and the exception returns
                        ' False with the form partly filled.
                        Me.CMB_CLIENTS.Text = .Item("clients")
                        Me.CMB_DEPAT.Text = .Item("dep_name")
                        Me.TXT_CONPERSN.Text = .Item("person")
                        Me.TXT_VOUCHR.Text = .Item("id")
                        ' The Tag keeps the numeric id for LoadShortDetails and the
                        ' duplicate-number check, independent of what is typed into the text box.
                        Me.TXT_VOUCHR.Tag = .Item("id")
                        Me.TXT_SHRT_NAME.Text = .Item("shrt_name")
                        Me.TXT_ORDERNO.Text = .Item("wo_no")
                        Me.TXT_WO_DT.EditValue = Date.Parse(.Item("wo_dt"))
                        Me.TXT_DT_VALID.EditValue = Date.Parse(.Item("wo_val_dt"))

                        ' The stored file name is appended directly to doc_folder. When that file
                        ' is missing, the link switches to attach mode and selected_doc_file is
                        ' cleared.
                        doc_file_to_open = doc_folder & .Item("wo_doc_file")

                        If File.Exists(doc_file_to_open) Then
                            Me.HLINK_ATCH_COPY.Text = "Open Order Copy [Ctrl+H]"
                            Me.HLINK_ATCH_COPY.Tag = doc_file_to_open
                            Me.HLINK_ATCH_COPY.ToolTip = doc_file_to_open
                            Me.selected_doc_file = doc_file_to_open
                        Else
                            Me.HLINK_ATCH_COPY.Text = "Attach Order Copy [Ctrl+H]"
                            Me.HLINK_ATCH_COPY.Tag = ""
                            Me.HLINK_ATCH_COPY.ToolTip = "No document file selected"
                            Me.selected_doc_file = ""
                        End If

                    End With
                Next
                retval = True
            Else
                Exit Try
            End If
        Catch ex As Exception
            retval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadWorkOrderMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(wo_dt) = False Then
                wo_dt.Dispose()
            End If
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Reads the summary lines of the order whose id is in TXT_VOUCHR.Tag. With no lines, the grid
    ''' is left with only its header row.
    ''' </summary>
    Private Function LoadShortDetails() As Boolean
        Dim retval As Boolean = False
        Dim qrystr As String = ""
        Dim short_dt As DataTable = New DataTable
        Dim rowcounter As Integer = 0
        Try
            qrystr = "select * from defaultsas.cor_wo_shrt where (wo_id=" & Val(TXT_VOUCHR.Tag) & ") order by srno;"
            short_dt = comon_func.GetData(qrystr, mysql_conn, False)
            With Me.FLX_SHORTDIS
                ' One extra row keeps row 0 as the header. Each loaded row gets ok = 1, so
                ' CheckMainGrid accepts stored lines unchanged.
                .Rows.Count = short_dt.Rows.Count + 1
                .BeginUpdate()
                For Each dr As DataRow In short_dt.Rows
                    rowcounter = rowcounter + 1
                    .Item(rowcounter, _fcol_sdis.srno) = dr.Item("srno")
                    .Item(rowcounter, _fcol_sdis.serno) = dr.Item("service_no")
                    .Item(rowcounter, _fcol_sdis.dis) = dr.Item("description")
                    .Item(rowcounter, _fcol_sdis.unit) = dr.Item("unit")
                    .Item(rowcounter, _fcol_sdis.qty) = dr.Item("qty")
                    .Item(rowcounter, _fcol_sdis.rate) = dr.Item("rate")
                    .Item(rowcounter, _fcol_sdis.amt) = dr.Item("amt")
                    .Item(rowcounter, _fcol_sdis.hsnc) = dr.Item("hsn")
                    .Item(rowcounter, _fcol_sdis.gst_slab) = dr.Item("gst_slab")
                    .Item(rowcounter, _fcol_sdis.ok) = 1
                    .Item(rowcounter, _fcol_sdis.id) = dr.Item("id")
                Next
                .EndUpdate()
            End With
            retval = True
        Catch ex As Exception
            retval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadShortDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(short_dt) = False Then
                short_dt.Dispose()
            End If
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Fills the item grid with the rows stored for the selected summary line, ordered by srno.
    ''' </summary>
    Private Sub LoadSubGridData()
        Dim qrystr As String = ""
        ' The summary id is read before ValidateMainRow runs. If that validation fails, nothing is
        ' loaded and the cursor is never changed.
        Dim id_str As String = Me.FLX_SHORTDIS.Item(Me.FLX_SHORTDIS.Row, _fcol_sdis.id)
        Dim dt_tab As DataTable = New DataTable
        Dim wo_row_counter As Integer = 0
        Try
            If ValidateMainRow(Me.FLX_SHORTDIS.Row) = False Then
                Exit Try
            End If
            Me.Cursor = Cursors.WaitCursor
            qrystr = "select * from defaultsas.cor_wo_sub where (wo_shrt_id='" & MySqlHelper.EscapeString(If(id_str, "")) & "') order by srno;"
            dt_tab = comon_func.GetData(qrystr, mysql_conn, False)
            If dt_tab.Rows.Count > 0 Then
                With Me.FLX_ITEMDIS
                    .Rows.Count = dt_tab.Rows.Count + 1
                    .BeginUpdate()
                    For Each dr As DataRow In dt_tab.Rows
                        wo_row_counter = wo_row_counter + 1
                        .Item(wo_row_counter, _fcol_items.srno) = dr.Item("srno")
                        .Item(wo_row_counter, _fcol_items.serno) = dr.Item("service_no")
                        .Item(wo_row_counter, _fcol_items.acod) = dr.Item("act_code")
                        .Item(wo_row_counter, _fcol_items.dis) = dr.Item("description")
                        .Item(wo_row_counter, _fcol_items.unit) = dr.Item("unit")
                        .Item(wo_row_counter, _fcol_items.qty) = dr.Item("qty")
                        .Item(wo_row_counter, _fcol_items.rate) = dr.Item("rate")
                        .Item(wo_row_counter, _fcol_items.amt) = dr.Item("amt")
                        .Item(wo_row_counter, _fcol_items.itemid) = dr.Item("item_id")
                        .Item(wo_row_counter, _fcol_items.wo_shrt_id) = dr.Item("wo_shrt_id")
                        .Item(wo_row_counter, _fcol_items.id) = dr.Item("id")
                        ' Loaded rows are marked ok for CheckSubItemGrid and get image 3 in the
                        ' chkbox column, where a click deletes the row.
                        .Item(wo_row_counter, _fcol_items.ok) = 1
                        .SetCellImage(wo_row_counter, _fcol_items.chkbox, Me.IMG_COL.Images(3))
                        .AutoSizeRow(wo_row_counter)
                    Next
                    .EndUpdate()
                    .Col = _fcol_items.serno
                    .Row = 1
                End With
            Else
                ' With no stored rows, a header-only grid gets one blank row from
                ' AddSubNewRow(False). Otherwise the rows already in the grid stay and the cursor
                ' moves to row 1.
                If FLX_ITEMDIS.Rows.Count <= 1 Then
                    Me.AddSubNewRow(False)
                Else
                    Me.FLX_ITEMDIS.Col = _fcol_items.serno
                    Me.FLX_ITEMDIS.Row = 1
                End If
            End If
            Me.FLX_ITEMDIS.Select()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadSubGridData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt_tab) = False Then
                dt_tab.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Loading is ignored while a record is open in edit mode. edit_mode is set only when both the
    ''' header and the summary lines load, so a failed summary load leaves the form out of edit mode
    ''' with the header filled.
    ''' </summary>
    Private Sub LoadWOData(ByVal WOrderNo As String)
        If Me.edit_mode = True Then
            Exit Sub
        End If
        If Me.LoadWorkOrderMaster(WOrderNo) = True Then
            If Me.LoadShortDetails = True Then
                Me.edit_mode = True
                Me.BTN_CLOSE.Text = "Cancel [Esc]"
                Me.CMB_CLIENTS.Select()
                Me.CMB_CLIENTS.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A click in the chkbox column deletes the current row instead of toggling anything.
    ''' </summary>
    Private Sub FLX_ITEMDIS_Click(sender As Object, e As EventArgs) Handles FLX_ITEMDIS.Click
        If Me.FLX_ITEMDIS.Col = Me._fcol_items.chkbox Then
            Me.DeleteRow()
        End If
    End Sub
    ''' <summary>
    ''' A row with an item asks for confirmation, with No as the default button. A blank row is
    ''' removed without asking. After removal, srno is renumbered 1..n: deleting row 2 of 4 turns
    ''' the old rows 3 and 4 into 2 and 3.
    ''' </summary>
    Private Sub DeleteRow()
        Dim rowidx As Integer = Me.FLX_ITEMDIS.Row
        Try
            If rowidx < 0 Then
                Exit Try
            End If
            With Me.FLX_ITEMDIS
                If Val(.GetDataDisplay(rowidx, _fcol_items.itemid)) > 0.0 Then
                    If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        .Rows.Remove(rowidx)
                        For lopctr As Integer = 1 To .Rows.Count - 1
                            .Item(lopctr, _fcol_items.srno) = lopctr.ToString
                            .Item(lopctr, _fcol_items.srno) = lopctr.ToString
                        Next
                    End If
                Else
                    .Rows.Remove(rowidx)
                    For lopctr As Integer = 1 To .Rows.Count - 1
                        .Item(lopctr, _fcol_items.srno) = lopctr.ToString
                    Next
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Typing in the activity-code column opens the UC_Activity picker under the edited cell and
    ''' passes it the typed key. A picked row fills the grid row through SetActivityCode.
    ''' </summary>
    Private Sub FLX_ITEMDIS_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles FLX_ITEMDIS.KeyPressEdit
        If e.Col = Me._fcol_items.acod Then
            Dim mykeychar As String = e.KeyChar
            Dim left_margin As Integer = Me.FLX_ITEMDIS.Cols.Item(Me._fcol_items.serno).Width + 8
            Dim top_margin As Integer = Me.FLX_ITEMDIS.Top + Me.FLX_ITEMDIS.GetCellRect(e.Row, e.Col).Top + Me.FLX_ITEMDIS.GetCellRect(e.Row, e.Col).Height + 98
            Dim itm_picker As GARRETRA.Listers.UC_Activity

            Dim itm_name As String
            Dim selecteditem As DataTable

            itm_picker = New GARRETRA.Listers.UC_Activity(Me.mysql_conn, left_margin, top_margin)
            selecteditem = itm_picker.ShowGUI(Me, mykeychar)
            If selecteditem.Rows.Count > 0 Then
                If SetActivityCode(selecteditem, e.Row) = True Then
                    ' The picked name is read before the cursor moves to the next column and
                    ' written back afterwards, so the cell ends up with the name SetActivityCode
                    ' set.
                    itm_name = Me.FLX_ITEMDIS.GetDataDisplay(e.Row, _fcol_items.acod)
                    Me.FLX_ITEMDIS.Col = e.Col + 1
                    Me.FLX_ITEMDIS.Item(e.Row, _fcol_items.acod) = itm_name
                End If
            End If
            itm_picker.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Copies only the first row of the picker's result into the grid row and resets qty to 0. A
    ''' missing column raises an exception, so the method returns False and keeps any cells it had
    ''' already set.
    ''' </summary>
    Private Function SetActivityCode(ByVal d As DataTable, ByVal rowindex As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.itemid) = d.Rows(0).Item("TRNASID")
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.acod) = d.Rows(0).Item("ITEMNAME")
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.dis) = d.Rows(0).Item("ITEMDESC")
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.qty) = 0.0
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.unit) = d.Rows(0).Item("PER")
            Me.FLX_ITEMDIS.Item(rowindex, _fcol_items.rate) = d.Rows(0).Item("ITEMSALERATE")
            Me.FLX_ITEMDIS.AutoSizeRow(rowindex)
            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SetActivityCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function
End Class
