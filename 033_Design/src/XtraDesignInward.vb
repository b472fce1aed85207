' Records design-wise piece inward vouchers for one product at a time in the btransub table, keyed
' by company, voucher number and a fixed menu type. The constructor opens one MySQL connection
' that every query shares, and XShow then builds the grid and loads the product list. Choosing a
' product fills the grid with that product's designs so pieces can be typed per design. Saving
' deletes the voucher's rows and writes them again, adding new design numbers to designmaster
' first. Changing the voucher number loads an existing voucher into an edit mode that Cancel or
' Delete leaves. TxtVoucher.Tag (0 means new entry) and CmbProduct.Tag (the product id) carry this
' state between the handlers.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators.verify
Public Class XtraDesignInward
    ''' <summary>
    ''' Opened once in the constructor and used by every query and command in the form; CloseMe
    ''' disposes it.
    ''' </summary>
    Private mysql_conn As MySqlConnection
    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    Private validator As GARRETRA.Validators.verify
    Private company_id As Integer
    ''' <summary>
    ''' Fixed at -300 in the constructor; every read, delete and insert on btransub filters by it,
    ''' and the outward-stock subquery counts only rows whose menu type differs from it.
    ''' </summary>
    Private menu_type As Integer
    ''' <summary>
    ''' Used as the STOCK column back color, and BeforeEdit treats any column showing this color as
    ''' read-only, so the color doubles as the lock marker.
    ''' </summary>
    Private bck_color As Color
    Private entry_col As entry_cols
    ''' <summary>
    ''' Grid column indexes, assigned in SetControls; they must stay within the five columns set
    ''' there.
    ''' </summary>
    Private Structure entry_cols
        Dim srno As Integer
        Dim desgno As Integer
        Dim stock As Integer
        Dim pcs As Integer
        Dim desgid As Integer
    End Structure
    ''' <summary>
    ''' If the connection cannot be opened, an error is shown and CloseMe disposes the form before
    ''' the constructor returns.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc()
        validator = New GARRETRA.Validators.verify
        ' Set before any query runs, because GetVoucherNo, SaveInward and the delete all filter
        ' btransub by this value.
        menu_type = -300
        'CREATE MYSQL CONNECTION
        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.CloseMe()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Must follow the constructor; company_id is stored before SetControls because GetVoucherNo
    ''' and the product-driven design load both depend on it.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer)
        Me.Text = "Design Stock Inward"
        company_id = companyid
        BtnDelete.Enabled = False
        If SetControls() Then
            Me.Show(parent)
        Else
            Me.CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the product list loads with at least one item; a False result makes
    ''' XShow close the form instead of showing it.
    ''' </summary>
    Private Function SetControls() As Boolean
        Dim sts As Boolean = False
        Try
            CmbProduct.Tag = 0
            TxtVoucher.Tag = 0
            FlxEntry.Enabled = False
            BtnSave.Enabled = False
            services.SetFlexGridAppearance(Me, bck_color)
            GetVoucherNo()
            TxtDate.EditValue = Now.Date
            'SET ENTRY GRID COLUMNS
            entry_col.srno = 0
            entry_col.desgno = 1
            entry_col.stock = 2
            entry_col.pcs = 3
            entry_col.desgid = 4

            Dim total_width As Integer = 0
            With FlxEntry
                ' One fixed header row plus 50 entry rows; LoadDesigns writes one design per row
                ' starting at row 1.
                .Rows.Count = 51
                .Rows.Fixed = 1

                .Cols.Count = 5
                .Cols(entry_col.srno).Caption = "SL"
                .Cols(entry_col.srno).Width = 45

                .Cols(entry_col.desgno).Caption = "DESIGN"
                .Cols(entry_col.desgno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(entry_col.stock).Caption = "STOCK"
                .Cols(entry_col.stock).Width = 70
                .Cols(entry_col.stock).StyleNew.BackColor = bck_color
                .Cols(entry_col.stock).DataType = GetType(Integer)
                .Cols(entry_col.stock).Format = "0"

                .Cols(entry_col.pcs).Caption = "PCS"
                .Cols(entry_col.pcs).Width = 80
                .Cols(entry_col.pcs).DataType = GetType(Integer)
                .Cols(entry_col.pcs).Format = "0"

                .Cols(entry_col.desgid).Caption = "desgid"
                .Cols(entry_col.desgid).Visible = False

                ' Adds up the widths of the visible columns other than DESIGN so that DESIGN can
                ' take the rest: SL 45 + STOCK 70 + PCS 80 = 195 (desgid is hidden), so on a
                ' 600-pixel grid DESIGN gets 600 - 195 - 20 = 385.
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> entry_col.desgno Then
                            total_width = total_width + .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(entry_col.desgno).Width = .Width - total_width - 20

                ' Places the total box under the PCS column with the same width, so the sum lines
                ' up with the figures it adds.
                TxtTotal.Width = .Cols(entry_col.pcs).Width
                TxtTotal.Left = .Cols(entry_col.pcs).Left + 13
                ' The grid has to be ready before LoadPorducts, because selecting the first
                ' product raises SelectedIndexChanged, which loads that product's designs into the
                ' grid.
                ClearDesigns()
            End With
            sts = LoadPorducts()
        Catch ex As Exception
            sts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetControls]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Resets every entry row: the serial number becomes the row index, the design text is blanked,
    ''' and id, stock and pcs become 0. The date is also set back to today, which is why
    ''' LoadInwardVoucher sets the voucher date only after LoadDesigns has run.
    ''' </summary>
    Private Sub ClearDesigns()
        Try
            TxtDate.EditValue = Now.Date
            With FlxEntry
                For i = 1 To (.Rows.Count - 1)
                    .Item(i, entry_col.srno) = i
                    .Item(i, entry_col.desgno) = ""
                    .Item(i, entry_col.desgid) = 0
                    .Item(i, entry_col.stock) = 0
                    .Item(i, entry_col.pcs) = 0
                Next
                .Row = 1
                .Col = entry_col.desgno
                TxtTotal.Text = 0
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearDesigns]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The value from GetMaxNo over btransub.vhno for this company and menu type becomes both the
    ''' maximum and the current value of TxtVoucher. The user can therefore step back only to lower
    ''' numbers, and setting EditValue lets EditValueChanged decide whether that number is a saved
    ''' voucher to load.
    ''' </summary>
    Private Function GetVoucherNo() As Integer
        Dim vhno As Integer = 0
        vhno = comn_func.GetMaxNo("btransub", "vhno", mysql_conn, "coid=" + company_id.ToString + " and menutype=" + menu_type.ToString)
        TxtVoucher.Properties.MaxValue = vhno
        TxtVoucher.EditValue = vhno
        Return vhno
    End Function

    ''' <summary>
    ''' Fills the product combo with item names in name order and returns False when itemmaster has
    ''' no rows. Setting SelectedIndex to 0 raises SelectedIndexChanged, which looks up the product
    ''' id and loads its designs.
    ''' </summary>
    Private Function LoadPorducts() As Boolean
        Dim sts As Boolean = False
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()

        Try
            sql_qry = "select itemname from itemmaster order by itemname;"
            reader = comn_func.GetData(sql_qry, mysql_conn, False)
            If reader.Rows.Count > 0 Then
                With CmbProduct
                    Call .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    For Each row As DataRow In reader.Rows
                        .Properties.Items.Add(row.Item("itemname"))
                    Next
                    .Properties.EndUpdate()
                    ' Selecting the first item here is what first enables the grid for a new
                    ' voucher.
                    .SelectedIndex = 0
                End With
                sts = True
            End If
        Catch ex As Exception
            sts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPorducts]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Called from FormClosing and from the failure paths in the constructor and XShow. Setting
    ''' comn_func to Nothing also makes TxtVoucher_EditValueChanged skip its work if the editor
    ''' fires during teardown, and the Finally block disposes the connection unless it is already
    ''' closed.
    ''' </summary>
    Sub CloseMe()
        Try
            services = Nothing
            comn_func = Nothing
            validator = Nothing
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                If Not mysql_conn.State = ConnectionState.Closed Then
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub XtraDesignInward_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        ' The button caption is the mode flag. "Close [F9]" means new-entry mode and closes the
        ' form; any other caption ("Cancel [F9]" is set when a voucher loads) returns to new
        ' entry. The string must match the captions assigned elsewhere exactly.
        If BtnClose.Text = "Close [F9]" Then
            Me.Close()
        Else
            ' Clearing the tag first puts CmbProduct_SelectedIndexChanged back into new-entry mode
            ' before the voucher number is reset.
            TxtVoucher.Tag = 0
            FlxEntry.Enabled = False
            BtnDelete.Enabled = False
            ClearDesigns()
            CalculateTotalPcs()
            CmbProduct.Enabled = True
            BtnClose.Text = "Close [F9]"
            GetVoucherNo()
            TxtDate.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Three rules decide whether a cell can be edited. A column painted with bck_color (STOCK) is
    ''' never editable. PCS is blocked until the row has a design number. A DESIGN cell that already
    ''' carries a master id stays fixed and sends the cursor to PCS, so only blank rows accept typed
    ''' design numbers.
    ''' </summary>
    Private Sub FlxEntry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxEntry.BeforeEdit
        If FlxEntry.Cols(e.Col).StyleDisplay.BackColor = bck_color Then
            e.Cancel = True
        Else
            If e.Col = entry_col.pcs Then
                If FlxEntry.GetDataDisplay(e.Row, entry_col.desgno).Trim.Length = 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If e.Col = entry_col.desgno Then
                If FlxEntry.Item(e.Row, entry_col.desgid) > 0 Then
                    e.Cancel = True
                    FlxEntry.Col = entry_col.pcs
                Else
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a design number is typed, a unique value moves the cursor to PCS, and a duplicate is
    ''' blanked so the row stays empty. After pieces are entered, the total is recalculated and the
    ''' cursor goes to the next row's DESIGN cell, or to Save from the last row (row 50).
    ''' </summary>
    Private Sub FlxEntry_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxEntry.AfterEdit
        Select Case e.Col
            Case entry_col.desgno
                ' CheckDuplicateDesign returns True for a duplicate, so False here means the
                ' number can be used.
                If Not CheckDuplicateDesign(e.Row) Then
                    FlxEntry.Col = entry_col.pcs
                    Exit Sub
                Else
                    FlxEntry.Item(e.Row, entry_col.desgno) = ""
                End If
            Case entry_col.pcs
                CalculateTotalPcs()
                If e.Row = FlxEntry.Rows.Count - 1 Then
                    BtnSave.Select()
                Else
                    FlxEntry.Row = e.Row + 1
                    FlxEntry.Col = entry_col.desgno
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Looks up itemmaster.trnasid for the exact product name. The result is also stored in
    ''' CmbProduct.Tag, which is reset to 0 first, so a blank name, a missing item or an error
    ''' leaves the tag at 0, and BtnSave_Click refuses to save with that value.
    ''' </summary>
    Private Function GetProductID(ByVal product_name As String) As Integer
        Dim prod_id As Integer = 0
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()

        Try
            CmbProduct.Tag = 0
            If product_name.Trim.Length > 0 Then
                sql_qry = "select trnasid from itemmaster where (itemname='" + MySqlHelper.EscapeString(product_name) + "');"
                reader = comn_func.GetData(sql_qry, mysql_conn, False)
                If reader.Rows.Count > 0 Then
                    prod_id = reader.Rows(0).Item("trnasid")
                    CmbProduct.Tag = prod_id
                End If
            End If
        Catch ex As Exception
            prod_id = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetProductID]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return prod_id
    End Function

    ''' <summary>
    ''' Returns the designmaster id for an exact design text, or 0 when there is none or the query
    ''' fails; Nothing is treated as an empty string.
    ''' </summary>
    Private Function GetDesignID(ByVal design_no As String) As Integer
        Dim desg_id As Integer = 0
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()

        Try
            sql_qry = "select trnasid from designmaster where (design='" + MySqlHelper.EscapeString(If(design_no, "")) + "');"
            reader = comn_func.GetData(sql_qry, mysql_conn, False)
            If reader.Rows.Count > 0 Then
                desg_id = reader.Rows(0).Item("trnasid")
            End If
        Catch ex As Exception
            desg_id = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDesignID]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return desg_id
    End Function

    ''' <summary>
    ''' Responds only in new-entry mode (TxtVoucher.Tag = 0). While a voucher is loaded, the product
    ''' comes from the voucher, and LoadDesigns rewrites the combo text without reloading the grid
    ''' through here.
    ''' </summary>
    Private Sub CmbProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbProduct.SelectedIndexChanged
        If TxtVoucher.Tag = 0 Then
            If GetProductID(CmbProduct.Text) > 0 Then
                FlxEntry.Enabled = True
                LoadDesigns()
            Else
                FlxEntry.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' F9 with no modifier runs Close/Cancel, Ctrl+S runs Save and Ctrl+Delete runs Delete, each
    ''' through PerformClick so the button handlers stay the single path.
    ''' </summary>
    Private Sub XtraDesignInward_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.F9
                    BtnClose.PerformClick()
            End Select
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.S
                    BtnSave.PerformClick()
            End Select
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Delete
                    BtnDelete.PerformClick()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads the product id from CmbProduct.Tag, which GetProductID or LoadInwardVoucher must have
    ''' set already. It clears the grid, then writes that product's designs in id order, the n-th
    ''' design going to row n with stock 0 and its hidden id. It returns False when the product has
    ''' no designs, leaving the grid empty.
    ''' </summary>
    Private Function LoadDesigns() As Boolean
        Dim sts As Boolean = False
        Dim prod_id As Integer = CmbProduct.Tag
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()
        Dim counter As Integer = 0

        Try
            ClearDesigns()

            sql_qry = "select designmaster.trnasid,designmaster.design,itemmaster.itemname as pro_name,itemmaster.trnasid as pro_id " +
                "from designmaster left join itemmaster on (itemmaster.trnasid=designmaster.qualityid) where (designmaster.qualityid=" + prod_id.ToString + ") order by designmaster.trnasid;"
            reader = comn_func.GetData(sql_qry, mysql_conn, False)
            If reader.Rows.Count > 0 Then
                ' Shows the product name from the join in the combo, so a loaded voucher displays
                ' its own product.
                CmbProduct.Text = reader.Rows(0).Item("pro_name")

                With FlxEntry
                    .BeginUpdate()
                    For Each row As DataRow In reader.Rows
                        counter = counter + 1
                        .Item(counter, entry_col.desgno) = row.Item("design")
                        .Item(counter, entry_col.stock) = 0
                        .Item(counter, entry_col.desgid) = row.Item("trnasid")
                    Next
                    .EndUpdate()
                End With
                sts = True
            End If
        Catch ex As Exception
            sts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadDesigns]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Returns True when the design number in the row is unusable. The first check compares the
    ''' trimmed, upper-cased text with every other grid row; "a12" in row 5 clashes with "A12" in
    ''' row 2. The second check looks in designmaster for the same text under a different id, so a
    ''' typed row (id 0) clashes with any existing design, whichever product it belongs to. On an
    ''' exception the message is shown and False is returned.
    ''' </summary>
    Private Function CheckDuplicateDesign(ByVal row_index As Integer) As Boolean
        Dim dup As Boolean = False
        Dim design_no As String = ""
        Dim design_id As Integer = 0
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()

        Try
            With FlxEntry
                design_no = .GetDataDisplay(row_index, entry_col.desgno).ToUpper.Trim
                ' The hidden id column is read as text through Val, so an empty cell counts as 0.
                design_id = Val(.GetDataDisplay(row_index, entry_col.desgid))

                For i = 1 To (.Rows.Count - 1)
                    If Not i = row_index AndAlso design_no.Length > 0 Then
                        If .GetDataDisplay(i, entry_col.desgno).ToUpper.Trim = design_no Then
                            dup = True
                            DevExpress.XtraEditors.XtraMessageBox.Show("Duplicate design number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit For
                        End If
                    End If
                Next
            End With

            If dup = False Then
                ' Excluding the row's own id lets a design that came from the master pass this
                ' check.
                sql_qry = "select designmaster.trnasid, ifnull(itemmaster.itemname, space(1)) as itemname from designmaster left join itemmaster on (designmaster.qualityid=itemmaster.trnasid) " +
                    "where (designmaster.design ='" + MySqlHelper.EscapeString(design_no) + "') and (designmaster.trnasid<>" + design_id.ToString + ");"
                reader = comn_func.GetData(sql_qry, mysql_conn, False)
                If reader.Rows.Count > 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Design number already existed with product/catalogue " & reader.Rows(0).Item("itemname") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    dup = True
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckDuplicateDesign]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return dup
    End Function

    ''' <summary>
    ''' Adds the PCS display text of every entry row through Val, so blank cells count as 0; rows
    ''' holding 3, 0 and 5 give 8. Save is enabled only when the total is positive.
    ''' </summary>
    Private Sub CalculateTotalPcs()
        Dim total As Integer = 0
        With FlxEntry
            For i As Integer = 1 To .Rows.Count - 1
                total = total + Val(.GetDataDisplay(i, entry_col.pcs))
            Next
        End With
        TxtTotal.Text = total
        BtnSave.Enabled = total > 0
    End Sub

    ''' <summary>
    ''' Saves by replacement. All btransub rows for this voucher number, company and menu type are
    ''' deleted, then one row is inserted for each grid row that has design text and pieces above 0.
    ''' Returns True when at least one row was inserted. Each statement carries its own commit, so
    ''' rows already written stay in place if an exception stops the loop.
    ''' </summary>
    Private Function SaveInward() As Boolean
        Dim sts As Boolean = False
        Dim sql_qry As String = ""
        Dim vhno As Integer = TxtVoucher.EditValue
        Dim desg_no As String = ""
        Dim desg_id As Integer = 0
        Dim pcs As Integer = 0
        Dim counter As Integer = 0

        Try
            'Delete voucher
            sql_qry = "delete from btransub where (vhno=" + vhno.ToString +
                ") and (menutype=" + menu_type.ToString +
                ") and (coid=" + company_id.ToString + "); commit;"
            Call comn_func.ExecuteQry(sql_qry, mysql_conn)

            'INSERT INWARD VOUCHER
            sql_qry = "insert into btransub (coid,vhno,vhdt,billid,itmsrno,srno,ppcs,pqty,desgid,menutype) values (@coid,@vhno,@vhdt,@billid,@itmsrno,@srno,@ppcs,@pqty,@desgid,@menutype); commit;"
            With FlxEntry
                Using sql_cmd As New MySqlCommand(sql_qry, mysql_conn)
                    'SET TIME OUT
                    sql_cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                    ' srno counts only rows that have design text and pieces above 0, so the first
                    ' such row gets 1 even if it sits lower in the grid.
                    For i = 1 To .Rows.Count - 1
                        desg_no = .GetDataDisplay(i, entry_col.desgno).Trim.ToUpper
                        pcs = Val(.GetDataDisplay(i, entry_col.pcs))

                        If desg_no.Trim.Length > 0 Then
                            If pcs > 0 Then
                                counter = counter + 1
                                ' Returns the existing design id or creates one for this product.
                                ' A 0 result skips the insert, but the counter has already
                                ' advanced, so srno can skip a number.
                                desg_id = SaveDesignMaster(desg_no)
                                If desg_id > 0 Then
                                    sql_cmd.Parameters.AddWithValue("@coid", company_id)
                                    sql_cmd.Parameters.AddWithValue("@vhno", vhno)
                                    ' The date is formatted as yyyy/MM/dd, matching the string
                                    ' form used in the date filter of GetInwardVoucherDesigns.
                                    sql_cmd.Parameters.AddWithValue("@vhdt", DateTime.Parse(CType(TxtDate.EditValue, String)).ToString("yyyy/MM/dd"))
                                    sql_cmd.Parameters.AddWithValue("@billid", 0)
                                    sql_cmd.Parameters.AddWithValue("@itmsrno", 0)
                                    sql_cmd.Parameters.AddWithValue("@srno", counter)
                                    sql_cmd.Parameters.AddWithValue("@ppcs", pcs)
                                    sql_cmd.Parameters.AddWithValue("@pqty", 0)
                                    sql_cmd.Parameters.AddWithValue("@desgid", desg_id)
                                    sql_cmd.Parameters.AddWithValue("@menutype", menu_type)
                                    sql_cmd.ExecuteNonQuery()
                                    ' One command is reused for every row, so its parameters are
                                    ' cleared after each insert; otherwise the next AddWithValue
                                    ' calls would add the same names again.
                                    sql_cmd.Parameters.Clear()
                                    sts = True
                                End If
                            End If
                        End If
                    Next
                End Using
            End With
        Catch ex As Exception
            sts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveInward]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' Saving needs a resolved product id (CmbProduct.Tag above 0) and a date accepted by
    ''' validator.ValidateTrasactionDate. After a successful save, the voucher number is refreshed
    ''' and the grid cleared. The product handler is then called directly, which reloads the
    ''' product's designs only when TxtVoucher.Tag is 0.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If CmbProduct.Tag > 0 Then
            If validator.ValidateTrasactionDate(TxtDate.Text, company_id, mysql_conn, 0, True, False, True) Then
                If SaveInward() Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Design stock inward voucher saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    GetVoucherNo()
                    ClearDesigns()
                    CmbProduct_SelectedIndexChanged(CmbProduct, EventArgs.Empty)
                End If
                TxtDate.Select()
            End If
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Selected product/catalogue is invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            CmbProduct.Select()
            CmbProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Stores design numbers trimmed and upper-cased. Returns the id of an existing row with that
    ''' text, or inserts a new row linked to the product currently in CmbProduct (Tag and Text) and
    ''' returns its id. Returns 0 if anything fails.
    ''' </summary>
    Private Function SaveDesignMaster(ByVal design_no As String) As Integer
        Dim desg_id As Integer = 0
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()
        Dim prod_id As Integer = 0
        Dim prod_name As String = ""

        Try
            design_no = design_no.Trim.ToUpper

            sql_qry = "select trnasid from designmaster where (design='" + MySqlHelper.EscapeString(design_no) + "');"
            reader = comn_func.GetData(sql_qry, mysql_conn, False)
            If reader.Rows.Count > 0 Then
                desg_id = reader.Rows(0).Item("trnasid")
            Else
                prod_id = CmbProduct.Tag
                prod_name = CmbProduct.Text
                sql_qry = "insert into designmaster (trnasid,design,qualityid,quality) " +
                    "values (@trnasid,@design,@qualityid,@quality); commit;"
                ' The new id is taken from GetMaxNo on designmaster.trnasid and written explicitly
                ' in the insert.
                desg_id = comn_func.GetMaxNo("designmaster", "trnasid", mysql_conn, "")
                Using sql_cmd As New MySqlCommand(sql_qry, mysql_conn)
                    'SET TIME OUT
                    sql_cmd.CommandTimeout = mysql_conn.ConnectionTimeout

                    sql_cmd.Parameters.AddWithValue("@trnasid", desg_id)
                    sql_cmd.Parameters.AddWithValue("@design", design_no)
                    sql_cmd.Parameters.AddWithValue("@qualityid", prod_id)
                    sql_cmd.Parameters.AddWithValue("@quality", prod_name)
                    sql_cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            desg_id = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveDesignMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return desg_id
    End Function

    ''' <summary>
    ''' The comn_func check keeps this from running while the helpers are not yet created or have
    ''' been cleared by CloseMe. If the voucher number loads a saved voucher, the form enters edit
    ''' mode (Delete on, product locked, Cancel caption); if not, it returns to the new-entry state.
    ''' </summary>
    Private Sub TxtVoucher_EditValueChanged(sender As Object, e As EventArgs) Handles TxtVoucher.EditValueChanged
        If Not IsNothing(comn_func) Then
            If LoadInwardVoucher() Then
                FlxEntry.Enabled = True
                BtnDelete.Enabled = True
                CalculateTotalPcs()
                CmbProduct.Enabled = False
                BtnClose.Text = "Cancel [F9]"
            Else
                TxtVoucher.Tag = 0
                FlxEntry.Enabled = False
                BtnDelete.Enabled = False
                ClearDesigns()
                CalculateTotalPcs()
                CmbProduct.Enabled = True
                BtnClose.Text = "Close [F9]"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works out the voucher's product from its first row, marks edit mode by copying the voucher
    ''' number into TxtVoucher.Tag, loads all designs of that product, and then lays the voucher's
    ''' pieces and stock over the matching rows. Returns False when the voucher has no rows or the
    ''' product has no designs.
    ''' </summary>
    Private Function LoadInwardVoucher()
        Dim sts As Boolean = False
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Returns 0 for a voucher number with no rows, which is how new-entry numbers are told
            ' apart from saved ones.
            CmbProduct.Tag = GetProductIDOfVoucher()
            If CmbProduct.Tag > 0 Then
                ' Must be set before LoadDesigns, which changes CmbProduct.Text; a nonzero tag
                ' makes the product handler ignore that change.
                TxtVoucher.Tag = TxtVoucher.EditValue
                If LoadDesigns() Then
                    reader = GetInwardVoucherDesigns()
                    If Not IsNothing(reader) Then
                        ' The date is taken from the first result row and set only after
                        ' LoadDesigns, because its ClearDesigns call resets the date to today.
                        TxtDate.EditValue = DateTime.Parse(reader.Rows(0).Item("vhdt"))
                        For Each row As DataRow In reader.Rows
                            SetDesignValueOfVoucher(row)
                        Next
                    End If
                    sts = True
                End If
            End If
        Catch ex As Exception
            sts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadInwardVoucher]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
            Me.Cursor = Cursors.Default
        End Try
        Return sts
    End Function

    ''' <summary>
    ''' For each design in the voucher, it returns inward (the sum of ppcs in the voucher) and
    ''' stock, which is inward minus the spcs of the same design in rows of other menu types for the
    ''' company, dated before the date in TxtDate. With inward 20 and 6 earlier outward pieces,
    ''' stock is 14. It returns Nothing on an exception.
    ''' </summary>
    Private Function GetInwardVoucherDesigns() As DataTable
        Dim dt_table As DataTable = Nothing
        Dim sql_qry As String = ""

        Try
            sql_qry = "select btransub.desgid as desg_id,sum(btransub.ppcs) as inward,(sum(btransub.ppcs)-ifnull(outward.spcs,0)) as stock,btransub.vhdt from btransub " +
                "left join " +
                " (select btransub.desgid as desg_id,sum(btransub.spcs) as spcs from btransub where (btransub.menutype <> -300) and (btransub.coid = " + company_id.ToString + ") and (btransub.vhdt<'" + DateTime.Parse(CType(TxtDate.EditValue, String)).ToString("yyyy/MM/dd") + "') group by desg_id) outward on (btransub.desgid=outward.desg_id) " +
                "where (btransub.vhno = " & TxtVoucher.EditValue &
                ") and (btransub.menutype = -300) and (btransub.coid = " & company_id & ") " &
                "group by btransub.desgid order by btransub.srno;"
            dt_table = comn_func.GetData(sql_qry, mysql_conn, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetInwardVoucherDesigns]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return dt_table
    End Function

    ''' <summary>
    ''' Finds the grid row whose hidden id matches the voucher row and writes its stock and pieces.
    ''' A design id with no row in the grid is ignored.
    ''' </summary>
    Private Sub SetDesignValueOfVoucher(ByVal data_row As DataRow)
        Dim desg_id As Integer = 0
        Dim stock As Integer = 0
        Dim inward As Integer = 0

        Try
            With FlxEntry
                desg_id = CType(data_row.Item("desg_id"), Integer)
                stock = CType(data_row.Item("stock"), Integer)
                inward = CType(data_row.Item("inward"), Integer)

                For i = 1 To (.Rows.Count - 1)
                    If .GetDataDisplay(i, entry_col.desgid) = desg_id Then
                        .Item(i, entry_col.stock) = stock
                        .Item(i, entry_col.pcs) = inward
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetDesignValueOfVoucher]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the product (designmaster.qualityid) of the voucher's lowest-srno row, assuming every
    ''' row of a voucher belongs to one product; returns 0 when the voucher has no rows.
    ''' </summary>
    Private Function GetProductIDOfVoucher() As Integer
        Dim product_id As Integer = 0
        Dim sql_qry As String = ""
        Dim reader As DataTable = New DataTable()
        Dim vhno As Integer = TxtVoucher.EditValue

        Try
            sql_qry = "select designmaster.qualityid from btransub left join designmaster on (designmaster.trnasid=btransub.desgid) where (vhno=" + vhno.ToString +
                ") and (menutype=" + menu_type.ToString +
                ") and (coid=" + company_id.ToString + ") order by srno;"
            reader = comn_func.GetData(sql_qry, mysql_conn, False)
            If reader.Rows.Count > 0 Then
                product_id = reader.Rows(0).Item("qualityid")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetProductIDOfVoucher]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(reader) Then
                reader.Dispose()
            End If
        End Try
        Return product_id
    End Function

    ''' <summary>
    ''' The confirmation defaults to No. After a successful delete, the click on BtnClose runs its
    ''' Cancel branch, because Delete is enabled only after a voucher loads, which also sets the
    ''' "Cancel [F9]" caption; the form returns to new entry.
    ''' </summary>
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this inward voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim sql_qry As String = "delete from btransub where (vhno=" & TxtVoucher.EditValue &
                ") And (coid=" & company_id &
                ") And (menutype=" & menu_type &
                "); commit;"
            If comn_func.ExecuteQry(sql_qry, mysql_conn) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Inward voucher removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                BtnClose.PerformClick()
            End If
        End If
    End Sub
End Class
