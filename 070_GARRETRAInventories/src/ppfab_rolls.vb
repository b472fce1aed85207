' Collects the rolls for one production or consumption row in a dialog and writes them back into a
' DataTable that the caller supplies. XShow stores the product names, ids and row keys, and then
' SetCtrls builds the 19-column FlexGrid and its product list. In production mode the rows already
' entered for the current pro_row_id are reloaded so new rolls can be typed. In consumption mode
' the grid is filled from the ppfab_pro_stock stored procedure and the user ticks rolls. After
' each edit, AfterEdit moves the cursor and CalculateRowValue recomputes net weight, averages and
' totals, and Save replaces this row's entries in the shared table with the valid or ticked grid
' rows.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports RaldaDor
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Public Class ppfab_rolls

    'grid structure stored in this structure.
    Private Structure flxCols
        ''' <summary>
        ''' Each field holds a grid column index, assigned in SetCtrls (srno 0, sel 1, through
        ''' con_row_id 18). Every grid read and write goes through these fields rather than literal
        ''' numbers, so reordering columns means editing SetCtrls, including its Cols.Count of 19.
        ''' </summary>
        Dim sel As Integer
        Dim srno As Integer
        Dim roll As Integer
        Dim rollno As Integer
        Dim sizes As Integer
        Dim unit As Integer
        Dim qty As Integer
        Dim gr_weight As Integer
        Dim tr_weight As Integer
        Dim net_weight As Integer
        Dim avg_kg As Integer
        Dim avg_gram As Integer
        Dim loom_no As Integer
        Dim rmks As Integer
        Dim item_id As Integer
        Dim parent_item_id As Integer
        Dim parent_trnasid As Integer
        Dim pro_row_id As Integer
        Dim con_row_id As Integer
    End Structure

    ''' <summary>
    ''' All members stay 0 until SetCtrls assigns them, which is why XShow calls SetCtrls before any
    ''' data is loaded.
    ''' </summary>
    Private flxCol As flxCols 'necessary variable to identify grid columns. THIS MUST.
    ''' <summary>
    ''' Set to True by the Close button and to False just before a successful save closes the form.
    ''' </summary>
    Private _cancelled As Boolean 'necessary variable.

    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Also serves as a read-only marker: FlxRolls_BeforeEdit cancels edits in any column whose
    ''' display back colour equals this value. It is passed to SetFlexGridAppearance before SetCtrls
    ''' styles columns with it.
    ''' </summary>
    Private back_color As Color
    Private mysql_conn As MySqlConnection
    ''' <summary>
    ''' Together with conrowid, these are the keys of the caller's row that SaveRollDataTable and
    ''' LoadExistedRollData use to pick which rows of rolldTable belong to this dialog.
    ''' </summary>
    Private prorowid As Integer
    Private conrowid As Integer
    ''' <summary>
    ''' Set by XShow before SetCtrls runs. It decides captions, editable columns, which rows are
    ''' saved and how totals are summed.
    ''' </summary>
    Private is_this_production As Boolean
    Private productionmaster_id As Integer
    ''' <summary>
    ''' Caller-owned table whose rows are deleted and added in place, so the caller sees the result
    ''' after ShowDialog returns. GenerateRollNumber also reads it so that new roll numbers stay
    ''' above any unsaved ones.
    ''' </summary>
    Private rolldTable As DataTable
    Private company_id As Integer
    Public Sub New(ByVal mysqlconn As MySqlConnection, ByVal companyid As Integer)
        MyBase.New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _cancelled = False
        services = New RaldaDor.Services.Fetch("mysql")
        comn_func = New GARRETRA.Common.comfunc
        company_id = companyid
        mysql_conn = mysqlconn
    End Sub

    Public Function XShow(ByVal parent As Form, ByVal production_product As String, ByVal production_product_id As Integer, ByVal consumption_product As String, ByVal consumption_product_id As Integer, ByVal pro_rowid As Integer, ByVal con_rowid As Integer, ByVal rollsdtable As DataTable, ByVal isthisproduction As Boolean, ByVal production_mster_id As Integer) As Boolean

        ' These fields must be set before SetCtrls, because SetCtrls reads is_this_production to
        ' style columns and, through ClearRollGrid and GenerateRollNumber, reads rolldTable. If
        ' setup or the stock load fails, the form is disposed through CloseMe without being shown;
        ' otherwise ShowDialog blocks until Save or Close.
        TxtProProduct.Text = production_product
        TxtProProduct.Tag = production_product_id
        TxtConProduct.Text = consumption_product
        TxtConProduct.Tag = consumption_product_id
        prorowid = pro_rowid
        conrowid = con_rowid
        is_this_production = isthisproduction
        productionmaster_id = production_mster_id
        rolldTable = rollsdtable

        ' SetCtrls returns the product-list result, so a failed itemmaster query also stops the
        ' dialog.
        Dim flag As Boolean = SetCtrls()
        If flag Then
            ' Production reopens the rolls already entered for this row, while consumption shows
            ' the current stock of the consumed product.
            If isthisproduction Then
                LoadExistedRollData()
                FlxRolls.Select()
                FlxRolls.Focus()
                Me.ShowDialog(parent)
            Else
                Dim flag_ As Boolean = LoadProductionStockData()
                If Not flag_ Then
                    CloseMe()
                Else
                    Me.ShowDialog(parent)
                End If
            End If
        Else
            CloseMe()
        End If
    End Function

    Private Function SetCtrls() As Boolean
        ' Builds the grid: a header plus 100 entry rows and 19 columns, with captions, widths,
        ' formats and read-only colouring, followed by mode-specific labels. It then sizes the
        ' columns and blanks the rows through SeGrdColWidth and finally loads the product combo
        ' list. Returns False if any step throws or the product list fails.
        Dim flag As Boolean = False
        Try
            services.SetFlexGridAppearance(Me, back_color, 0, TextAlignEnum.CenterCenter, False)
            With flxCol
                .srno = 0 : .sel = 1 : .roll = 2 : .rollno = 3 : .sizes = 4
                .unit = 5 : .qty = 6 : .gr_weight = 7 : .tr_weight = 8
                .net_weight = 9 : .avg_kg = 10 : .avg_gram = 11
                .loom_no = 12 : .rmks = 13 : .item_id = 14
                .parent_item_id = 15 : .parent_trnasid = 16
                .pro_row_id = 17 : .con_row_id = 18
            End With
            With FlxRolls
                ' Row 0 is the fixed header; it also carries the select-all check box set further
                ' down.
                .Rows.Count = 101 : .Rows.Fixed = 1 : .Rows(0).StyleNew.WordWrap = True : .Rows(0).Height = 40
                .Cols.Count = 19 : .Cols.Fixed = 1

                .Cols(flxCol.sel).Caption = ""
                .Cols(flxCol.srno).Caption = "SR NO"
                .Cols(flxCol.roll).Caption = "ROLL"
                .Cols(flxCol.rollno).Caption = "ROLL NUMBER"
                .Cols(flxCol.sizes).Caption = "SIZE"
                .Cols(flxCol.unit).Caption = "UNIT"
                .Cols(flxCol.qty).Caption = "METER"
                .Cols(flxCol.gr_weight).Caption = "GROSS WEIGHT"
                .Cols(flxCol.tr_weight).Caption = "TARE WEIGHT"
                .Cols(flxCol.net_weight).Caption = "NET WEIGHT"
                .Cols(flxCol.avg_kg).Caption = "AVERAGE KILO"
                .Cols(flxCol.avg_gram).Caption = "AVERAGE GRAM"
                .Cols(flxCol.loom_no).Caption = "LOOM NUMBER"
                .Cols(flxCol.rmks).Caption = "REMARKS"
                .Cols(flxCol.item_id).Caption = "ITEM_ID"
                .Cols(flxCol.parent_item_id).Caption = "PARENT_ITEM_ID"
                .Cols(flxCol.parent_trnasid).Caption = "PARENT_TRNASID"
                .Cols(flxCol.pro_row_id).Caption = "PRO_ROW_ID"
                .Cols(flxCol.con_row_id).Caption = "CON_ROW_ID"

                .Cols(flxCol.srno).Width = 50 : .Cols(flxCol.sel).Width = 30
                .Cols(flxCol.roll).Width = 100 : .Cols(flxCol.rollno).Width = 80
                .Cols(flxCol.sizes).Width = 50 : .Cols(flxCol.unit).Width = 50
                .Cols(flxCol.qty).Width = 75 : .Cols(flxCol.gr_weight).Width = 75
                .Cols(flxCol.tr_weight).Width = 75 : .Cols(flxCol.net_weight).Width = 75
                .Cols(flxCol.avg_kg).Width = 75 : .Cols(flxCol.avg_gram).Width = 75
                .Cols(flxCol.loom_no).Width = 110
                .Cols(flxCol.rmks).Width = 100

                .Cols(flxCol.roll).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(flxCol.loom_no).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(flxCol.rmks).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                ' Booleans show as check boxes. The header cell at row 0 also gets one, which
                ' AfterEdit treats as select all.
                .Cols(flxCol.sel).StyleNew.DataType = GetType(Boolean)
                .Cols(flxCol.rollno).StyleNew.DataType = GetType(Integer)
                .Cols(flxCol.rollno).StyleNew.Format = "0"
                .Cols(flxCol.sizes).StyleNew.DataType = GetType(Integer)
                .Cols(flxCol.sizes).StyleNew.Format = "0"
                ' The leading space gives a blank choice alongside INCH and CM.
                .Cols(flxCol.unit).StyleNew.ComboList = " |INCH|CM"

                .Cols(flxCol.qty).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.qty).StyleNew.Format = "0.000"
                .Cols(flxCol.gr_weight).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.gr_weight).StyleNew.Format = "0.000"
                .Cols(flxCol.tr_weight).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.tr_weight).StyleNew.Format = "0.000"
                .Cols(flxCol.net_weight).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.net_weight).StyleNew.Format = "0.000"
                .Cols(flxCol.avg_kg).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.avg_kg).StyleNew.Format = "0.000"
                .Cols(flxCol.avg_gram).StyleNew.DataType = GetType(Double)
                .Cols(flxCol.avg_gram).StyleNew.Format = "0.000"

                ' In consumption these values come from stock and must stay unchanged, so only
                ' sel, meters and gross weight remain editable; BeforeEdit enforces this through
                ' the colour.
                If Not is_this_production Then
                    .Cols(flxCol.roll).StyleNew.BackColor = back_color
                    .Cols(flxCol.rollno).StyleNew.BackColor = back_color
                    .Cols(flxCol.sizes).StyleNew.BackColor = back_color
                    .Cols(flxCol.unit).StyleNew.BackColor = back_color
                    .Cols(flxCol.tr_weight).StyleNew.BackColor = back_color
                    .Cols(flxCol.loom_no).StyleNew.BackColor = back_color
                    .Cols(flxCol.rmks).StyleNew.BackColor = back_color
                End If

                ' Computed by CalculateRowValue in both modes, so the user never types them.
                .Cols(flxCol.net_weight).StyleNew.BackColor = back_color
                .Cols(flxCol.avg_kg).StyleNew.BackColor = back_color
                .Cols(flxCol.avg_gram).StyleNew.BackColor = back_color

                .Cols(flxCol.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                .Cols(flxCol.sel).StyleFixedNew.ImageAlign = ImageAlignEnum.CenterCenter
                .SetCellCheck(0, flxCol.sel, CheckEnum.Unchecked)

                ' The hidden roll, item id and parent id columns still carry data that
                ' SaveRollDataTable copies into the table.
                .Cols(flxCol.roll).Visible = False : .Cols(flxCol.item_id).Visible = False
                .Cols(flxCol.pro_row_id).Visible = False : .Cols(flxCol.con_row_id).Visible = False
                .Cols(flxCol.parent_item_id).Visible = False : .Cols(flxCol.parent_trnasid).Visible = False
            End With
            ' Production hides the selection column and the consumed-product box and starts with
            ' Save enabled. Consumption keeps Save disabled until a roll is ticked.
            If is_this_production Then
                Me.Text = "Roll Entry for Production"
                LblSelectAllRolls.Visible = False
                FlxRolls.Cols(flxCol.sel).Visible = False
                LabelControl2.Visible = False
                TxtConProduct.Visible = False
                LabelControl3.Visible = True
                BtnSave.Enabled = True
            Else
                Me.Text = "Select Rolls for Consumption"
                LblSelectAllRolls.Visible = True
                FlxRolls.Cols(flxCol.sel).Visible = True
                LabelControl2.Visible = True
                TxtConProduct.Visible = True
                LabelControl3.Visible = False
                BtnSave.Enabled = False
            End If
            ' Must come after the visibility changes above, because the remarks width is computed
            ' from the visible columns.
            SeGrdColWidth()
            flag = LoadProductList()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return flag
    End Function

    Private Function LoadProductionStockData() As Boolean
        ' XShow calls this only in consumption mode, so the consumed product's id selects the
        ' stock. The where clause is built as text and passed to the ppfab_pro_stock stored
        ' procedure as its pwhere parameter. Returns False with a message when no stock row comes
        ' back or the call throws.
        Dim rslt As Boolean = False
        Dim rollsTable As New DataTable
        Dim pwhere As String = ""
        Dim rowno As Integer = 0
        Try
            If is_this_production Then
                pwhere = "(ppfab_pro_rolls.coid=" & company_id & ") and (ppfab_pro_rolls.item_id=" & TxtProProduct.Tag & ") "
            Else
                pwhere = "(ppfab_pro_rolls.coid=" & company_id & ") and (ppfab_pro_rolls.item_id=" & TxtConProduct.Tag & ") "
            End If
            ' The Using block disposes the adapter; Fill opens and closes the connection itself if
            ' it is closed.
            Using rcmd As New MySqlDataAdapter("ppfab_pro_stock", mysql_conn)
                rcmd.SelectCommand.CommandType = CommandType.StoredProcedure
                rcmd.SelectCommand.Parameters.AddWithValue("pwhere", pwhere)
                rcmd.Fill(rollsTable)
            End Using
            If rollsTable.Rows.Count > 0 Then
                With FlxRolls
                    ' Sizes the grid to exactly one row per stock roll plus the header, replacing
                    ' the 100 blank rows from ClearRollGrid. For example, 7 rolls give 8 rows.
                    .Rows.Count = rollsTable.Rows.Count + 1
                    .BeginUpdate()
                    For Each r As DataRow In rollsTable.Rows
                        rowno += 1
                        .SetCellCheck(rowno, flxCol.sel, CheckEnum.Unchecked)
                        .Item(rowno, flxCol.srno) = rowno
                        .Item(rowno, flxCol.roll) = r.Item("roll")
                        .Item(rowno, flxCol.rollno) = r.Item("rollno")
                        .Item(rowno, flxCol.sizes) = r.Item("sizes")
                        .Item(rowno, flxCol.unit) = r.Item("unit")
                        .Item(rowno, flxCol.qty) = r.Item("qty")
                        .Item(rowno, flxCol.gr_weight) = r.Item("gr_weight")
                        .Item(rowno, flxCol.tr_weight) = r.Item("tr_weight")
                        .Item(rowno, flxCol.net_weight) = r.Item("net_weight")
                        .Item(rowno, flxCol.avg_kg) = r.Item("avg_kg")
                        .Item(rowno, flxCol.avg_gram) = r.Item("avg_gram")
                        .Item(rowno, flxCol.loom_no) = r.Item("loom_no")
                        .Item(rowno, flxCol.rmks) = r.Item("rmks")
                        .Item(rowno, flxCol.parent_item_id) = r.Item("parent_item_id")
                        .Item(rowno, flxCol.parent_trnasid) = r.Item("parent_trnasid")
                        .Item(rowno, flxCol.pro_row_id) = prorowid
                        .Item(rowno, flxCol.con_row_id) = conrowid
                        ' item_id is the consumed product, while parent_item_id and parent_trnasid
                        ' keep the stock row's origin for SaveRollDataTable.
                        .Item(rowno, flxCol.item_id) = TxtConProduct.Tag
                    Next
                    .EndUpdate()
                End With
                rslt = True
            Else
                rslt = False
                XtraMessageBox.Show("There is no roll stock of product " + TxtProProduct.Text + ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ' Runs BtnClose_Click, which sets _cancelled and calls Close.
                BtnClose.PerformClick()
            End If
        Catch ex As Exception
            rslt = False
            XtraMessageBox.Show("[LoadProductionStockData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(rollsTable) Then rollsTable.Dispose()
        End Try
        Return rslt
    End Function

    Private Sub SeGrdColWidth()
        ' Gives the remarks column whatever width the visible columns leave, minus 20. In
        ' production the other visible widths add up to 790 (sel and roll hidden), so a 1000-wide
        ' grid gets remarks of 190; in consumption sel adds 30, giving 160. It then renumbers and
        ' clears the rows and lines up the two total boxes under the METER and NET WEIGHT columns.
        Dim totwidth As Integer = 0
        Try
            With FlxRolls
                For c As Integer = 0 To .Cols.Count - 1
                    If .Cols(c).Visible Then
                        If Not c = flxCol.rmks Then totwidth += .Cols(c).Width
                    End If
                Next
                .Cols(flxCol.rmks).Width = .Width - totwidth - 20 'set remarks width.
                SetGrdSerialNo()
                ClearRollGrid()
                TxtTotalMtrs.Left = .Cols(flxCol.qty).Left + 13
                TxtTotalMtrs.Width = .Cols(flxCol.qty).Width
                TxtTotalKG.Left = .Cols(flxCol.net_weight).Left + 13
                TxtTotalKG.Width = .Cols(flxCol.net_weight).Width
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SeGrdColWidth]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub SetGrdSerialNo()
        Try
            With FlxRolls
                ' Resetting the count to 101 restores the full 100 entry rows after DeleteRow
                ' removes one. New rows appear at the bottom and every row is renumbered from 1 to
                ' 100.
                .Rows.Count = 101
                For r As Integer = 1 To .Rows.Count - 1
                    .Item(r, flxCol.srno) = r
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdSerialNo]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub ClearRollGrid()
        Try
            With FlxRolls
                ' Resets the 100 entry rows to zeros and blanks, names each row after the produced
                ' product and tags it with that product's id. Only row 1 gets a roll number here;
                ' rows 2 to 100 keep whatever roll number they already held, and AfterEdit numbers
                ' the next row when remarks are finished.
                .Rows.Count = 101
                For r As Integer = 1 To .Rows.Count - 1
                    .SetCellCheck(r, flxCol.sel, CheckEnum.Unchecked)
                    .Item(r, flxCol.roll) = TxtProProduct.Text
                    If r = 1 Then
                        ' IIf is an ordinary function, so GenerateRollNumber runs and queries the
                        ' database in both modes, even though consumption stores 0.
                        .Item(r, flxCol.rollno) = IIf(is_this_production, GenerateRollNumber(), 0)
                    End If
                    .Item(r, flxCol.sizes) = 0
                    .Item(r, flxCol.unit) = ""
                    .Item(r, flxCol.qty) = 0
                    .Item(r, flxCol.gr_weight) = 0
                    .Item(r, flxCol.tr_weight) = 0
                    .Item(r, flxCol.net_weight) = 0
                    .Item(r, flxCol.avg_kg) = 0
                    .Item(r, flxCol.avg_gram) = 0
                    .Item(r, flxCol.loom_no) = ""
                    .Item(r, flxCol.rmks) = ""
                    .Item(r, flxCol.item_id) = TxtProProduct.Tag
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ClearRollGrid]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Function LoadProductList() As Boolean
        Dim flag As Boolean = False
        ' Starting with a bare separator makes the combo offer a blank first entry; two items A
        ' and B give |A|B|.
        Dim itmList As String = "|"
        Dim sqlStr As String = ""
        Dim dttable As New DataTable
        Try
            FlxRolls.Cols(flxCol.roll).StyleNew.ComboList = ""
            sqlStr = "select upper(itemname) as item from itemmaster order by itemname;"
            dttable = comn_func.GetData(sqlStr, mysql_conn, False)
            For Each r As DataRow In dttable.Rows
                itmList &= r.Item("item") & "|"
            Next
            FlxRolls.Cols(flxCol.roll).StyleNew.ComboList = itmList
            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[LoadProductList]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dttable) Then dttable.Dispose()
        End Try
        Return flag
    End Function

    Private Sub CloseMe()
        Try
            ' Reached from FormClosing and from XShow when setup or the stock load fails.
            ' Exceptions are ignored.
            services = Nothing : comn_func = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ppfab_rolls_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        ' Closing this way leaves rolldTable as it was, apart from any rows DeleteRow has already
        ' removed.
        Me._cancelled = True
        Me.Close()
    End Sub

    Private Sub LoadExistedRollData()
        ' Production only. Copies the rolldTable rows of this production row into grid rows 1
        ' onward and recomputes row 1 and the totals; the other rows keep their stored net and
        ' average values. It then puts the cursor on the first empty row with a fresh roll number.
        ' For example, stored rolls 12 and 13 fill rows 1 and 2, and row 3 gets at least 14.
        Dim rowno As Integer = 0
        Dim selrow() As DataRow = Nothing
        Try
            ClearRollGrid()
            selrow = rolldTable.Select("pro_row_id='" & prorowid & "'")
            With FlxRolls
                For I As Integer = 0 To selrow.Length - 1
                    rowno += 1
                    .Item(rowno, flxCol.roll) = selrow(I).Item("roll")
                    .Item(rowno, flxCol.rollno) = selrow(I).Item("rollno")
                    .Item(rowno, flxCol.sizes) = selrow(I).Item("sizes")
                    .Item(rowno, flxCol.unit) = selrow(I).Item("unit")
                    .Item(rowno, flxCol.qty) = selrow(I).Item("qty")
                    .Item(rowno, flxCol.gr_weight) = selrow(I).Item("gr_weight")
                    .Item(rowno, flxCol.tr_weight) = selrow(I).Item("tr_weight")
                    .Item(rowno, flxCol.net_weight) = selrow(I).Item("net_weight")
                    .Item(rowno, flxCol.avg_kg) = selrow(I).Item("avg_kg")
                    .Item(rowno, flxCol.avg_gram) = selrow(I).Item("avg_gram")
                    .Item(rowno, flxCol.loom_no) = selrow(I).Item("loom_no")
                    .Item(rowno, flxCol.rmks) = selrow(I).Item("rmks")
                    .Item(rowno, flxCol.item_id) = selrow(I).Item("item_id")
                Next
                CalculateRowValue(1)
                ' When nothing was stored, rowno is 0, so this lands on row 1 and replaces the
                ' roll number ClearRollGrid gave it.
                .Row = rowno + 1
                .Item(.Row, flxCol.rollno) = GenerateRollNumber()
                .Col = flxCol.rollno
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedRollData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            selrow = Nothing
        End Try
    End Sub

    Private Function SaveRollDataTable() As Boolean
        ' Replaces rather than merges: every rolldTable row for this production row (and in
        ' consumption, also this consumption row) is removed first, then the qualifying grid rows
        ' are added. Returns True only if at least one row was added; otherwise BtnSave_Click
        ' keeps the form open, with the old rows already removed.
        Dim flag As Boolean = False
        Dim rdr As System.Data.DataRow = Nothing
        Try
            If is_this_production Then
                ' AcceptChanges first makes every row Unchanged, so Delete only marks rows as
                ' Deleted instead of removing newly added ones during the For Each, which would
                ' break the loop. The second AcceptChanges then removes the marked rows.
                rolldTable.AcceptChanges()
                For Each r As DataRow In rolldTable.Rows
                    If r.Item("pro_row_id") = prorowid Then r.Delete()
                Next
                rolldTable.AcceptChanges()

                With FlxRolls
                    For r As Integer = 1 To .Rows.Count - 1
                        ' Production keeps only rows with a positive roll number and a positive
                        ' net weight, which skips the blank rows among the 100.
                        If .Item(r, flxCol.rollno) > 0 And .Item(r, flxCol.net_weight) > 0 Then
                            rdr = rolldTable.NewRow()
                            rdr.Item("roll") = .Item(r, flxCol.roll)
                            rdr.Item("rollno") = .Item(r, flxCol.rollno)
                            rdr.Item("sizes") = .Item(r, flxCol.sizes)
                            rdr.Item("unit") = .Item(r, flxCol.unit)
                            rdr.Item("qty") = .Item(r, flxCol.qty)
                            rdr.Item("gr_weight") = .Item(r, flxCol.gr_weight)
                            rdr.Item("tr_weight") = .Item(r, flxCol.tr_weight)
                            rdr.Item("net_weight") = .Item(r, flxCol.net_weight)
                            rdr.Item("avg_kg") = .Item(r, flxCol.avg_kg)
                            rdr.Item("avg_gram") = .Item(r, flxCol.avg_gram)
                            rdr.Item("loom_no") = .Item(r, flxCol.loom_no)
                            rdr.Item("rmks") = .Item(r, flxCol.rmks)
                            rdr.Item("item_id") = .Item(r, flxCol.item_id)
                            rdr.Item("pro_row_id") = prorowid
                            rolldTable.Rows.Add(rdr)
                            flag = True
                        End If
                    Next
                End With
            Else
                ' Same two-step delete, but limited to rows matching both keys, so rolls chosen
                ' for other consumption rows of the same production row are kept.
                rolldTable.AcceptChanges()
                For Each r As DataRow In rolldTable.Rows
                    If r.Item("pro_row_id") = prorowid And r.Item("con_row_id") = conrowid Then r.Delete()
                Next
                rolldTable.AcceptChanges()
                With FlxRolls
                    For r As Integer = 1 To .Rows.Count - 1
                        ' Consumption saves only ticked rows, together with their parent ids from
                        ' the stock load.
                        If .GetCellCheck(r, flxCol.sel) = CheckEnum.Checked Then
                            rdr = rolldTable.NewRow()
                            rdr.Item("roll") = .Item(r, flxCol.roll)
                            rdr.Item("rollno") = .Item(r, flxCol.rollno)
                            rdr.Item("sizes") = .Item(r, flxCol.sizes)
                            rdr.Item("unit") = .Item(r, flxCol.unit)
                            rdr.Item("qty") = .Item(r, flxCol.qty)
                            rdr.Item("gr_weight") = .Item(r, flxCol.gr_weight)
                            rdr.Item("tr_weight") = .Item(r, flxCol.tr_weight)
                            rdr.Item("net_weight") = .Item(r, flxCol.net_weight)
                            rdr.Item("avg_kg") = .Item(r, flxCol.avg_kg)
                            rdr.Item("avg_gram") = .Item(r, flxCol.avg_gram)
                            rdr.Item("loom_no") = .Item(r, flxCol.loom_no)
                            rdr.Item("rmks") = .Item(r, flxCol.rmks)
                            rdr.Item("item_id") = .Item(r, flxCol.item_id)
                            rdr.Item("pro_row_id") = prorowid
                            rdr.Item("con_row_id") = conrowid
                            rdr.Item("parent_item_id") = .Item(r, flxCol.parent_item_id)
                            rdr.Item("parent_trnasid") = .Item(r, flxCol.parent_trnasid)
                            rolldTable.Rows.Add(rdr)
                            flag = True
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveRollDataTable]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            rdr = Nothing
        End Try
        Return flag

    End Function

    Private Sub FlxRolls_BeforeEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxRolls.BeforeEdit
        ' A row's check box can change only when that row has a positive net weight and roll
        ' number; the header check in row 0 stays editable for select all. Any other column is
        ' blocked when its colour is back_color, the read-only marker set in SetCtrls.
        If FlxRolls.Col = flxCol.sel Then
            If e.Row > 0 Then
                If FlxRolls.Item(e.Row, flxCol.net_weight) > 0 And FlxRolls.Item(e.Row, flxCol.rollno) > 0 Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            End If
        Else
            If FlxRolls.Cols(e.Col).StyleDisplay.BackColor = back_color Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub FlxRolls_AfterEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxRolls.AfterEdit
        ' Moves the cursor to the next cell to fill after each edit and, in consumption, keeps the
        ' Save button in step with the ticks. The edited row is recomputed at the end.
        With FlxRolls
            If is_this_production Then
                Select Case e.Col
                    Case flxCol.rollno
                        ' Val of the shown text turns a blank into 0. A zero or negative number,
                        ' or one already saved in ppfab_pro_rolls for this company, is replaced
                        ' with GenerateRollNumber. Repeats that exist only in the grid or the
                        ' unsaved table are not checked here.
                        If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                            XtraMessageBox.Show("Invalid roll number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            .Item(e.Row, e.Col) = GenerateRollNumber()
                        ElseIf IsRollNumberExisted(e.Row) Then
                            XtraMessageBox.Show("Duplicate roll number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            .Item(e.Row, e.Col) = GenerateRollNumber()
                        Else
                            .Col = e.Col + 1
                        End If
                    Case flxCol.tr_weight
                        ' Skips the computed net and average columns.
                        .Col = flxCol.loom_no
                    Case flxCol.rmks
                        ' Finishing remarks on a numbered row starts the next row with the
                        ' previous number plus one, for example 57 and then 58. On a row without a
                        ' roll number the cursor stays put.
                        If .Item(e.Row, flxCol.rollno) > 0 Then
                            .Row = e.Row + 1
                            .Col = flxCol.rollno

                            If .Row > 1 Then .Item(.Row, flxCol.rollno) = .Item(.Row - 1, flxCol.rollno) + 1
                        End If
                    Case Else
                        .Col = e.Col + 1
                End Select
            Else
                Select Case e.Col
                    Case flxCol.sel
                        If e.Row = 0 Then
                            'if it is selection of all items of the grid.
                            If .GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                                SelectAllRolls(True)
                                BtnSave.Enabled = True
                            Else
                                SelectAllRolls(False)
                                BtnSave.Enabled = False
                            End If
                        Else
                            ' Ticking a row jumps to its meter column; unticking moves down to the
                            ' next row's check box unless this is the last row.
                            If .GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                                .Col = flxCol.qty
                            Else
                                If Not e.Row = .Rows.Count - 1 Then
                                    .Row = e.Row + 1
                                    .Col = flxCol.sel
                                End If
                            End If
                        End If
                        BtnSave.Enabled = CheckSelectedRows()
                    Case flxCol.qty
                        .Col = flxCol.gr_weight
                    Case flxCol.gr_weight
                        ' On the last row, focus leaves the grid for Save if it is enabled,
                        ' otherwise for Close.
                        If e.Row = .Rows.Count - 1 Then
                            If BtnSave.Enabled = True Then
                                BtnSave.Select()
                            Else
                                BtnClose.Select()
                            End If
                        Else
                            .Row = e.Row + 1
                            .Col = flxCol.sel
                        End If
                End Select
            End If
            ' Math.Max stops a header (row 0) edit from computing on the header row; row 1 is
            ' recomputed instead, which still refreshes the totals.
            CalculateRowValue(Math.Max(e.Row, 1))
        End With
    End Sub

    Private Sub SelectAllRolls(ByVal selectall As Boolean)
        ' Does nothing in production. Ticks or unticks every data row and the header together,
        ' which bypasses the per-row check in BeforeEdit, and then updates Save and the totals.
        Try
            If Not is_this_production Then
                With FlxRolls
                    For r As Integer = 1 To .Rows.Count - 1
                        If selectall Then
                            .SetCellCheck(r, flxCol.sel, CheckEnum.Checked)
                        Else
                            .SetCellCheck(r, flxCol.sel, CheckEnum.Unchecked)
                        End If
                    Next
                    If selectall Then
                        .SetCellCheck(0, flxCol.sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(0, flxCol.sel, CheckEnum.Unchecked)
                    End If
                    BtnSave.Enabled = CheckSelectedRows()
                    CalculateRowValue(1)
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllRolls]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Function CheckSelectedRows() As Boolean
        ' Returns True as soon as any data row is ticked; the header check is not counted.
        Dim flag As Boolean = False
        Try
            With FlxRolls
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, flxCol.sel) = CheckEnum.Checked Then
                        flag = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CheckSelectedRows]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return flag
    End Function

    Private Function IsRollNumberExisted(ByVal r As Integer) As Boolean

        ' Looks up srno in ppfab_pro_rolls for the row's roll number and company, and any
        ' non-Nothing result counts as an existing number. For roll 57 and company 2 the condition
        ' is rollno=57 and coid=2.
        Dim flag As Boolean = False
        If Not IsNothing(comn_func.IsEntryExist("ppfab_pro_rolls", "srno", "rollno=" & Val(FlxRolls.GetDataDisplay(r, flxCol.rollno)) & " and coid=" & company_id, mysql_conn)) Then
            flag = True
        End If

        Return flag
    End Function

    Private Function GenerateRollNumber() As Integer
        Dim rollno As Integer = 0
        'make roll number as the highest number existed + 1 in the table.
        rollno = comn_func.GetMaxNo("ppfab_pro_rolls", "rollno", mysql_conn, "coid=" & company_id)
        'make roll number as the highest number in the temporary data table + 1.
        Dim obj As Object = rolldTable.Compute("max(rollno)", "")
        ' Compute returns DBNull when the table has no rows, which leaves the database value
        ' unchanged. For example, if GetMaxNo gives 41 and the table's highest number is 45, the
        ' result is 46; if the table's highest is 30, it stays 41.
        If Not IsDBNull(obj) Then
            If obj + 1 > rollno Then rollno = obj + 1
        End If
        Return rollno
    End Function

    Private Sub CalculateRowValue(ByVal r As Integer)
        ' Recomputes one row and then the totals over the whole grid. Net weight is gross minus
        ' tare. avg_kg is net divided by meters times 1000, and avg_gram is avg_kg divided by
        ' size; both are rounded to three places and set to 0 when an input is not positive. For
        ' example, gross 25.5, tare 0.5, 500 meters and size 40 give net 25, avg_kg 50 and
        ' avg_gram 1.25.
        Dim ttlmtr As Double = 0
        Dim ttlnet_wt As Double = 0
        Try
            With FlxRolls
                ' Net can come out negative when tare is larger than gross. It is stored as it is,
                ' and the checks below then give the row zero averages.
                .Item(r, flxCol.net_weight) = .Item(r, flxCol.gr_weight) - .Item(r, flxCol.tr_weight)

                If .Item(r, flxCol.net_weight) > 0 And .Item(r, flxCol.qty) > 0 Then
                    .Item(r, flxCol.avg_kg) = (.Item(r, flxCol.net_weight) / .Item(r, flxCol.qty)) * 1000
                    .Item(r, flxCol.avg_kg) = Math.Round(.Item(r, flxCol.avg_kg), 3, MidpointRounding.AwayFromZero)
                Else
                    .Item(r, flxCol.avg_kg) = 0
                End If
                If .Item(r, flxCol.avg_kg) > 0 And .Item(r, flxCol.sizes) > 0 Then
                    .Item(r, flxCol.avg_gram) = .Item(r, flxCol.avg_kg) / .Item(r, flxCol.sizes)
                    .Item(r, flxCol.avg_gram) = Math.Round(.Item(r, flxCol.avg_gram), 3, MidpointRounding.AwayFromZero)
                Else
                    .Item(r, flxCol.avg_gram) = 0
                End If
                ' Production totals every row, while consumption totals only ticked rows.
                For rr As Integer = 1 To .Rows.Count - 1
                    If Not is_this_production Then
                        If .GetCellCheck(rr, flxCol.sel) = CheckEnum.Checked Then
                            ttlmtr = ttlmtr + .Item(rr, flxCol.qty)
                            ttlnet_wt = ttlnet_wt + .Item(rr, flxCol.net_weight)
                        End If
                    Else
                        ttlmtr = ttlmtr + .Item(rr, flxCol.qty)
                        ttlnet_wt = ttlnet_wt + .Item(rr, flxCol.net_weight)
                    End If
                Next
                TxtTotalMtrs.EditValue = ttlmtr
                TxtTotalKG.EditValue = ttlnet_wt
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateRowValue]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnSave.Click
        ' Closes only when SaveRollDataTable added at least one row; otherwise the dialog stays
        ' open.
        If SaveRollDataTable() Then
            Me._cancelled = False : Me.Close()
        End If
    End Sub

    Private Sub ppfab_rolls_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S saves and F9 closes. Ctrl+A clears all ticks if any row is ticked and otherwise
        ' ticks every row; it has no effect in production.
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
            BtnSave.PerformClick()
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BtnClose.PerformClick()
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.A Then
            If CheckSelectedRows() Then
                SelectAllRolls(False)
            Else
                SelectAllRolls(True)
            End If
        End If
    End Sub


    Private Sub FlxRolls_KeyDown(sender As Object, e As KeyEventArgs) Handles FlxRolls.KeyDown
        ' Shift+Delete removes the current row, in production only.
        If is_this_production Then
            If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then
                DeleteRow()
            End If
        End If
    End Sub

    Private Sub DeleteRow()
        ' Removes every rolldTable row with the current row's roll number, whichever production
        ' row it belongs to, and then the grid row itself. SetGrdSerialNo restores 100 rows and
        ' renumbers them, and the totals are refreshed before the cursor returns to row 1.
        Dim r As Integer = FlxRolls.Row
        Dim rollnumber As Integer = 0
        Try
            If r > 0 Then
                rollnumber = FlxRolls.Item(r, flxCol.rollno)
                If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' Same AcceptChanges, Delete, AcceptChanges pattern as SaveRollDataTable, so
                    ' rows are only marked during the loop and removed afterwards.
                    rolldTable.AcceptChanges()
                    For Each r_ As DataRow In rolldTable.Rows
                        If r_.Item("rollno") = rollnumber Then r_.Delete()
                    Next
                    rolldTable.AcceptChanges()
                    FlxRolls.Rows.Remove(r)
                    SetGrdSerialNo() : CalculateRowValue(1)
                    FlxRolls.Row = 1 : FlxRolls.Col = flxCol.rollno
                    FlxRolls.Select()
                    FlxRolls.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteRow]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
