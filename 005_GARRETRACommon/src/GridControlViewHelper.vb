' Builds and configures DevExpress grid views for two data-entry screens backed by MySQL.
' GenerateEntryPadView reads column definitions from inputdesign_master and inputdesign_child,
' builds an in-memory DataTable with 100 numbered blank rows, binds it, and then styles each
' column from its definition row. GenerateAddLessView binds a schema-only bill_add_less_trans
' table with 10 blank rows, shows a fixed set of columns and wires validation handlers. Both
' finish with InitializeGridView, which must run after binding because it switches off automatic
' column creation. The views built last are kept in class fields, and the add/less validation
' reads grid_view_al, so it always checks the grid passed to the latest GenerateAddLessView call.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient

''' <summary>
''' Holds only the query helper and the two most recently built views, so building a second grid of
''' the same kind replaces the view that the field refers to.
''' </summary>
Public Class GridControlViewHelper

    ''' <summary>
    ''' Shared helper whose GetData runs every query in this class on the connection the caller
    ''' passes in.
    ''' </summary>
    Dim comn_func As New comfunc
    ''' <summary>
    ''' View of the entry pad last built by GenerateEntryPadView.
    ''' </summary>
    Dim grid_view_entry As GridView
    ''' <summary>
    ''' View of the add/less grid last built by GenerateAddLessView; Check_al_description_duplicate
    ''' reads its rows and active editor.
    ''' </summary>
    Dim grid_view_al As GridView

    ''' <summary>
    ''' Returns True when the whole view was built; any exception is shown in a message box and
    ''' yields False. ept_id selects the design master whose child rows, in colorder, become the
    ''' grid columns; is_this_sub_list_grid switches column visibility to the showinbill flag.
    ''' </summary>
    Public Function GenerateEntryPadView(ByVal grid_control As GridControl, ByVal ept_id As Integer, ByVal is_this_sub_list_grid As Boolean, ByVal mysql_conn As MySqlConnection, ByRef nature_code As String, ByRef dispatch_detail As Boolean, ByRef bar_code_enabled As Boolean, ByRef merge_similar_row As Boolean, ByRef single_posting_enabled As Boolean, ByRef repeat_party_account As Boolean, ByRef round_off_amount As Boolean, ByRef accounting_post_enabled As Boolean) As Boolean

        Dim isok As Boolean = False
        Dim sqlstr As String = ""
        Dim dt As DataTable
        Dim fieldslist As New DataTable
        Dim row_foundobj() As DataRow
        Dim fieldname = ""
        Dim newrow As DataRow
        Dim column_heading As String
        Dim column_width As Double = 0
        Dim number_formatstr = ""
        Dim colvalue = "0"
        Dim colIsEditable As Boolean = False
        Dim col_display_sum As Boolean = False
        Dim col_formula_string As String = ""
        Dim col_showing_formula_string As String = ""
        Dim col_show_in_bill As Boolean = False
        Dim col_is_combo As Boolean = False
        Dim row_count As Integer
        Dim data_type_string As String

        Try

            ' The left join returns one row per child column definition, each also carrying the
            ' master fields, ordered by colorder so the DataTable columns are created in display
            ' order.
            sqlstr = "select * from inputdesign_master left join inputdesign_child on (inputdesign_master.trnasid=inputdesign_child.mastertransid) " & _
                "where(inputdesign_master.trnasid = " & ept_id & ") order by inputdesign_child.colorder;"
            dt = comn_func.GetData(sqlstr, mysql_conn, False)

            'dynamically adding columns to table
            fieldslist.Columns.Add("srno", GetType(Integer))

            ' Each definition adds a column named by its coldbfield in lower case and typed by
            ' GetDataType. Two definitions with the same coldbfield make Columns.Add throw, which
            ' ends the build through the Catch with False.
            For Each dr As DataRow In dt.Rows
                fieldname = dr("coldbfield").ToString.ToLower
                data_type_string = CStr(dr("coldatatype"))
                fieldslist.Columns.Add(fieldname, GetDataType(data_type_string))
            Next

            'dynamically adding rows
            For i = 1 To 100
                ' Each row gets only its srno, so the pad opens with 100 numbered entry lines and
                ' every other cell starts as DBNull.
                newrow = fieldslist.NewRow
                newrow("srno") = i
                fieldslist.Rows.Add(newrow)
            Next

            'create the view based on definition
            grid_view_entry = CType(grid_control.MainView, GridView)

            AddHandler grid_view_entry.FocusedColumnChanged, AddressOf grid_view_FocusedColumnChanged

            ' Assigning the DataSource creates one grid column per DataTable column because
            ' AutoPopulateColumns is still on at this point; the loop below then configures those
            ' columns.
            grid_control.BeginUpdate()
            grid_control.DataSource = fieldslist
            grid_control.EndUpdate()


            'is the column visible ..? based on choice made in inputdesign_child
            grid_view_entry.BeginUpdate()
            ' Columns are matched back to their definitions by FieldName; srno has no definition
            ' row, so it is set up as a fixed, gray, read-only column.
            For Each column As GridColumn In grid_view_entry.Columns
                fieldname = column.FieldName

                If fieldname = "srno" Then

                    column.Caption = "SR.NO"
                    column.Width = 55

                    grid_view_entry.Columns(fieldname).OptionsColumn.AllowEdit = False
                    grid_view_entry.Columns(fieldname).OptionsColumn.AllowFocus = False
                    grid_view_entry.Columns(fieldname).OptionsColumn.ReadOnly = True

                    grid_view_entry.Columns(fieldname).AppearanceCell.BackColor = Color.LightGray
                    grid_view_entry.Columns(fieldname).AppearanceHeader.BackColor = Color.LightGray

                Else
                    ' GetColumnSettings returns Nothing when no definition matches, which leaves
                    ' that column with its default caption and editor.
                    row_foundobj = GetColumnSettings(dt, column.FieldName)

                    If Not IsNothing(row_foundobj) Then

                        row_count = row_foundobj.Length

                        For i = 0 To row_count - 1

                            column_heading = row_foundobj(i)("coltext").ToString.ToUpper.Trim
                            column_width = Val(row_foundobj(i)("colwidth_other"))
                            ' decimals is kept as text and appended to "f" below, so a stored 2
                            ' gives the mask and the sum format f2.
                            number_formatstr = CStr(row_foundobj(i)("decimals"))
                            ' Numeric flags count as set only when Val gives exactly 1; 0, 2 or
                            ' any other value leaves them off.
                            colIsEditable = Val(row_foundobj(i)("editable")) = 1
                            col_display_sum = Val(row_foundobj(i)("showsum")) = 1
                            col_formula_string = CStr(row_foundobj(i)("colformula"))
                            col_showing_formula_string = CStr(row_foundobj(i)("showingformula"))
                            col_show_in_bill = Val(row_foundobj(i)("showinbill")) = 1
                            col_is_combo = Val(row_foundobj(i)("colcombo")) = 1

                            column.Caption = column_heading
                            column.Width = CInt(column_width)
                            ' The width also acts as the visibility switch: a width of 0 or 1
                            ' hides the column, while 80 shows it 80 pixels wide.
                            grid_view_entry.Columns(fieldname).Visible = column_width > 1
                            grid_view_entry.Columns(fieldname).AllowSummaryMenu = False

                            ' Read-only columns also lose focus, so Enter navigation skips them,
                            ' and they are grayed like srno.
                            If Not colIsEditable Then

                                grid_view_entry.Columns(fieldname).OptionsColumn.AllowEdit = False
                                grid_view_entry.Columns(fieldname).OptionsColumn.AllowFocus = False
                                grid_view_entry.Columns(fieldname).OptionsColumn.ReadOnly = True

                                grid_view_entry.Columns(fieldname).AppearanceCell.BackColor = Color.LightGray
                                grid_view_entry.Columns(fieldname).AppearanceHeader.BackColor = Color.LightGray

                            End If

                            ' The first three letters of the .NET type name pick the editor: Int32
                            ' gives "int", Double gives "dou" and String gives "str"; DateTime
                            ' ("dat") and Boolean ("boo") keep the grid's default editors.
                            Dim datatype = column.ColumnType.Name.Substring(0, 3).ToLower()

                            Select Case datatype
                                Case "int", "dou"

                                    Dim RepositoryItemTextEditcol As New RepositoryItemTextEdit

                                    ' The numeric mask both limits input and formats the display,
                                    ' e.g. with decimals 3 the value 12.5 shows as 12.500.
                                    RepositoryItemTextEditcol.Mask.MaskType = MaskType.Numeric
                                    RepositoryItemTextEditcol.Mask.UseMaskAsDisplayFormat = True
                                    RepositoryItemTextEditcol.Mask.EditMask = "f" & number_formatstr

                                    grid_view_entry.Columns(fieldname).ColumnEdit = RepositoryItemTextEditcol

                                    ' The sum appears in the footer that InitializeGridView turns
                                    ' on, with the same number of decimals as the cells.
                                    If col_display_sum Then
                                        grid_view_entry.Columns(fieldname).Summary.Add(DevExpress.Data.SummaryItemType.Sum, fieldname, "{0:f" & number_formatstr & "}")
                                    End If

                                Case "str"

                                    '#####################################################
                                    'combo for deciding which party from the given group is final listing for entry pad in combo box
                                    If col_is_combo Then

                                        ' Only string columns flagged colcombo get a combo. Its
                                        ' list holds the distinct existing values of the same
                                        ' field in btrans, and the Standard text style with
                                        ' AutoComplete still lets the user type a value that is
                                        ' not in the list.
                                        Dim repository_ItemComboBox_col As New RepositoryItemComboBox

                                        repository_ItemComboBox_col.AppearanceDropDown.Font = _
                                          New Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
                                        repository_ItemComboBox_col.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                                        repository_ItemComboBox_col.AutoComplete = True

                                        SetListDataForField(repository_ItemComboBox_col, fieldname, mysql_conn)

                                        grid_view_entry.Columns(fieldname).ColumnEdit = repository_ItemComboBox_col

                                    End If


                            End Select

                            ' For a sub-list grid, the showinbill flag replaces the width-based
                            ' visibility set above, so it can show a column whose width is 0 or
                            ' hide a wide one.
                            If is_this_sub_list_grid Then
                                grid_view_entry.Columns(fieldname).Visible = col_show_in_bill
                            End If

                        Next
                    End If

                End If

            Next
            ' Applied after the columns exist because it disables AutoPopulateColumns; EndUpdate
            ' then repaints once with every setting in place.
            InitializeGridView(grid_view_entry)
            grid_view_entry.EndUpdate()
            isok = True

        Catch ex As Exception
            isok = False
            XtraMessageBox.Show("[GenerateEntryPadView]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row_foundobj = Nothing
            dt = Nothing
        End Try

        Return isok

    End Function

    ''' <summary>
    ''' Maps the coldatatype text, ignoring case, to a column type: "int", "date", "double" and
    ''' "tinyint" (as Boolean) are recognised, and anything else, such as "varchar", becomes String.
    ''' For example, "DOUBLE" lowercases to "double" and yields Double.
    ''' </summary>
    Private Function GetDataType(ByVal type_string As String) As Type

        Dim type_to_return As Type

        Select Case type_string.ToLower

            Case "int"
                type_to_return = GetType(Integer)
            Case "date"
                type_to_return = GetType(DateTime)
            Case "double"
                type_to_return = GetType(Double)
            Case "tinyint" 'used in artbill pad
                type_to_return = GetType(Boolean)
            Case Else
                type_to_return = GetType(String)
        End Select

        Return type_to_return

    End Function

    ''' <summary>
    ''' Returns the definition rows whose coldbfield equals field_name, or Nothing when there are
    ''' none or the filter throws. DataTable.Select compares strings without case by default, so a
    ''' lower-cased column name still matches a definition stored as "Qty". A single quote in the
    ''' name makes the filter expression invalid; that exception is shown and Nothing is returned.
    ''' </summary>
    Private Function GetColumnSettings(ByVal d As DataTable, ByVal field_name As String) As DataRow()

        Dim row_foundobj() As DataRow

        Try

            row_foundobj = d.Select("coldbfield='" + field_name + "'")

            If row_foundobj.Length <= 0 Then
                row_foundobj = Nothing
            End If

        Catch ex As Exception
            row_foundobj = Nothing
            XtraMessageBox.Show("[GetColumnSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return row_foundobj

    End Function

    ''' <summary>
    ''' Fills the combo with one item per distinct value of field_name in btrans, sorted by that
    ''' value. Items are appended, so a combo passed in twice would hold the values twice;
    ''' GenerateEntryPadView always passes a newly created one.
    ''' </summary>
    Public Sub SetListDataForField(ByVal repository_ItemComboBox As RepositoryItemComboBox, ByVal field_name As String, ByVal mysql_conn As MySqlConnection)

        Dim sqlstr As String = ""
        Dim dt As DataTable

        Try

            ' The name is wrapped in backticks with any backtick inside it doubled, so MySQL reads
            ' it as a single identifier.
            Dim quoted_field As String = "`" & field_name.Replace("`", "``") & "`"
            sqlstr = "select " & quoted_field & " from btrans group by " & quoted_field & " order by " & quoted_field & ";"
            dt = comn_func.GetData(sqlstr, mysql_conn, False)

            'creating combobox options
            With repository_ItemComboBox

                .BeginUpdate()

                For Each dr As DataRow In dt.Rows
                    ' The result column carries the unquoted field name, so dr(field_name) reads
                    ' each value back.
                    .Items.Add(dr(field_name))
                Next

                .EndUpdate()

            End With


        Catch ex As Exception
            XtraMessageBox.Show("[SetListDataForField]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the add/less grid for a bill. It binds an empty-shaped bill_add_less_trans table with
    ''' 10 blank lines, shows seven columns with fixed captions, widths and editors, hides the rest
    ''' and attaches the validation handlers. Returns True on success; a failure is shown and
    ''' returns False.
    ''' </summary>
    Public Function GenerateAddLessView(ByVal grid_control As GridControl, ByVal mysql_conn As MySqlConnection) As Boolean

        Dim isok As Boolean = False
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Dim newrow As DataRow
        Dim fieldname = ""

        Try

            ' The condition 1 = -1 never holds, so the query returns no rows but still gives a
            ' DataTable whose columns have the table's types for the grid to bind to.
            sqlstr = "select bill_add_less_trans.srno," & _
                        "bill_add_less_trans.description," & _
                        "bill_add_less_trans.postinaccount," & _
                        "bill_add_less_trans.rateamount, bill_add_less_trans.onamount, bill_add_less_trans.amount," & _
                        "bill_add_less_trans.outputamount, bill_add_less_trans.altransid, bill_add_less_trans.actransid," & _
                        "bill_add_less_trans.expression, bill_add_less_trans.behavior, bill_add_less_trans.calwithbill," & _
                        "bill_add_less_trans.sourcevalue, bill_add_less_trans.aloutput, bill_add_less_trans.ttype," & _
                        "bill_add_less_trans.recpay_id, bill_add_less_trans.rg_id, bill_add_less_trans.cyadj," & _
                        "bill_add_less_trans.gst_cess from bill_add_less_trans where (1 = -1);"
            dt = comn_func.GetData(sqlstr, mysql_conn, False)

            'dynamically adding rows
            For i = 1 To 10
                ' description starts as an empty string, so the duplicate check can call ToLower
                ' on every row; postinaccount starts as "0", the check editor's unchecked value.
                newrow = dt.NewRow()
                newrow("srno") = i
                newrow("description") = ""
                newrow("postinaccount") = "0"
                dt.Rows.Add(newrow)
            Next

            'create the view based on definition
            grid_view_al = CType(grid_control.MainView, GridView)

            ' grid_view_al is the class field that Check_al_description_duplicate reads. Each call
            ' to this method attaches another copy of these handlers to the view.
            AddHandler grid_view_al.CellValueChanged, AddressOf GridView_al_CellValueChanged
            AddHandler grid_view_al.CellValueChanging, AddressOf GridView_al_CellValueChanging
            AddHandler grid_view_al.ShownEditor, AddressOf GridView_al_ShownEditor
            AddHandler grid_view_al.ValidatingEditor, AddressOf GridView_al_ValidatingEditor
            AddHandler grid_view_al.ValidateRow, AddressOf GridView_al_ValidateRow

            ' Binding creates the columns that the loop below configures; InitializeGridView
            ' disables auto-population only afterwards.
            grid_control.BeginUpdate()
            grid_control.DataSource = dt
            grid_control.EndUpdate()


            'is the column visible ..? based on choice made in inputdesign_child
            grid_view_al.BeginUpdate()
            For Each column As GridColumn In grid_view_al.Columns
                fieldname = column.FieldName
                Select Case fieldname

                    Case "srno"

                        column.Caption = "SR.NO"
                        column.Width = 55

                        grid_view_al.Columns(fieldname).OptionsColumn.AllowEdit = False
                        grid_view_al.Columns(fieldname).OptionsColumn.AllowFocus = False
                        grid_view_al.Columns(fieldname).OptionsColumn.ReadOnly = True

                        grid_view_al.Columns(fieldname).AppearanceCell.BackColor = Color.LightGray
                        grid_view_al.Columns(fieldname).AppearanceHeader.BackColor = Color.LightGray

                    Case "description"

                        column.Caption = "PARTICULARS"
                        column.Width = 150

                        ' The description cell gets a search lookup over addless_master, so the
                        ' cell stores the chosen description text.
                        RefreshAddLessDescriptionDataSource(grid_view_al, mysql_conn)


                    Case "postinaccount"

                        column.Caption = "A/C POST"
                        column.Width = 55

                        ' The check editor writes "1" or "0" into the cell and displays the same
                        ' digits.
                        Dim repositoryitemcheckedit_postinaccount As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
                        AddHandler repositoryitemcheckedit_postinaccount.CheckedChanged, AddressOf RepositoryItemCheckEdit_CheckedChanged
                        repositoryitemcheckedit_postinaccount.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
                        repositoryitemcheckedit_postinaccount.ValueChecked = "1"
                        repositoryitemcheckedit_postinaccount.ValueUnchecked = "0"
                        repositoryitemcheckedit_postinaccount.DisplayValueChecked = "1"
                        repositoryitemcheckedit_postinaccount.DisplayValueUnchecked = "0"
                        grid_view_al.Columns(fieldname).ColumnEdit = repositoryitemcheckedit_postinaccount

                    ' Rate allows three decimals while the amounts below use two, e.g. 18.5
                    ' displays as 18.500 here.
                    Case "rateamount"

                        column.Caption = "RATE"
                        column.Width = 100

                        Dim RepositoryItemTextEditcol As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

                        RepositoryItemTextEditcol.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                        RepositoryItemTextEditcol.Mask.UseMaskAsDisplayFormat = True
                        RepositoryItemTextEditcol.Mask.EditMask = "f3"

                        grid_view_al.Columns(fieldname).ColumnEdit = RepositoryItemTextEditcol

                    Case "onamount"

                        column.Caption = "ON AMOUNT"
                        column.Width = 110

                        Dim RepositoryItemTextEditcol As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

                        RepositoryItemTextEditcol.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                        RepositoryItemTextEditcol.Mask.UseMaskAsDisplayFormat = True
                        RepositoryItemTextEditcol.Mask.EditMask = "f2"

                        grid_view_al.Columns(fieldname).ColumnEdit = RepositoryItemTextEditcol

                    Case "amount"

                        column.Caption = "AMOUNT"
                        column.Width = 100

                        Dim RepositoryItemTextEditcol As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

                        RepositoryItemTextEditcol.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                        RepositoryItemTextEditcol.Mask.UseMaskAsDisplayFormat = True
                        RepositoryItemTextEditcol.Mask.EditMask = "f2"

                        grid_view_al.Columns(fieldname).ColumnEdit = RepositoryItemTextEditcol

                    Case "outputamount"

                        column.Caption = "OUTPUT"
                        column.Width = 100

                        Dim RepositoryItemTextEditcol As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

                        RepositoryItemTextEditcol.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                        RepositoryItemTextEditcol.Mask.UseMaskAsDisplayFormat = True
                        RepositoryItemTextEditcol.Mask.EditMask = "f2" '2 decimals

                        grid_view_al.Columns(fieldname).ColumnEdit = RepositoryItemTextEditcol

                        'setting zero effect
                        grid_view_al.Columns(fieldname).OptionsColumn.AllowEdit = False
                        grid_view_al.Columns(fieldname).OptionsColumn.AllowFocus = False
                        grid_view_al.Columns(fieldname).OptionsColumn.ReadOnly = True

                        grid_view_al.Columns(fieldname).AppearanceCell.BackColor = Color.LightGray
                        grid_view_al.Columns(fieldname).AppearanceHeader.BackColor = Color.LightGray

                    Case Else
                        ' Every other selected field, such as expression, behavior or gst_cess,
                        ' stays in the DataTable but is hidden.
                        column.Visible = False

                End Select
            Next

            ' Applied after the columns are configured, for the same reason as in
            ' GenerateEntryPadView.
            InitializeGridView(grid_view_al)
            grid_view_al.EndUpdate()
            isok = True

        Catch ex As Exception
            XtraMessageBox.Show("[GenerateAddLessView]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            newrow = Nothing
        End Try

        Return isok

    End Function

    ''' <summary>
    ''' Applies the view options shared by both grids. Enter moves to the next column, while Tab is
    ''' not used for moving between cells. The footer is shown so column sums are visible. Sorting,
    ''' grouping, filtering, column moving and the column menus are disabled, so rows stay in srno
    ''' order and the layout stays as built. AutoPopulateColumns is turned off, so later rebinding
    ''' keeps the configured columns.
    ''' </summary>
    Private Sub InitializeGridView(ByVal gridView As GridView)
        gridView.OptionsNavigation.EnterMoveNextColumn = True
        gridView.OptionsNavigation.UseTabKey = False
        gridView.OptionsNavigation.UseOfficePageNavigation = True

        gridView.OptionsBehavior.AutoPopulateColumns = False
        gridView.OptionsBehavior.EditorShowMode = EditorShowMode.Default


        'option for visual look and feel
        gridView.OptionsView.ShowColumnHeaders = True
        gridView.OptionsView.ColumnAutoWidth = True
        gridView.OptionsView.ShowGroupPanel = False
        gridView.OptionsView.ShowAutoFilterRow = False
        gridView.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
        gridView.OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
        gridView.OptionsView.ShowFooter = True
        gridView.OptionsView.ShowIndicator = False
        gridView.OptionsView.BestFitMode = GridBestFitMode.Default
        gridView.OptionsFilter.AllowFilterEditor = False



        'disabling unwanted options
        gridView.OptionsCustomization.AllowFilter = False
        gridView.OptionsCustomization.AllowColumnMoving = False
        gridView.OptionsCustomization.AllowColumnResizing = True
        gridView.OptionsCustomization.AllowSort = False
        gridView.OptionsCustomization.AllowGroup = False
        gridView.OptionsMenu.EnableColumnMenu = False
        gridView.OptionsMenu.EnableFooterMenu = False
        gridView.OptionsMenu.EnableGroupPanelMenu = False
        gridView.OptionsMenu.EnableGroupRowMenu = False


        'selection options
        gridView.OptionsSelection.MultiSelect = True
        ' Multi-select works on whole rows, while the focused cell is still highlighted and no
        ' focus rectangle is drawn.
        gridView.OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
        gridView.OptionsSelection.EnableAppearanceFocusedCell = True

        ' Focus appearance option
        gridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
    End Sub

    ''' <summary>
    ''' Configures a search lookup whose data source must already be set: PopulateViewColumns builds
    ''' the popup columns from it, and only then can field_name_to_hide be hidden and aldescptn be
    ''' styled. With a data source that has no aldescptn column, the Columns lookup gives Nothing
    ''' and the resulting exception is shown in a message box.
    ''' </summary>
    Private Sub InitializeRepositoryItemSearchLookUp(ByVal repositoryitemsearchlookup As RepositoryItemSearchLookUpEdit, ByVal field_name_to_hide As String)
        Try

            With repositoryitemsearchlookup

                ' An empty cell shows a single space instead of the editor's default null text.
                .NullText = " "

                .AllowMouseWheel = False
                .PopupSizeable = True
                .PopupWidthMode = PopupWidthMode.ContentWidth


                'after setting data layer related necessary properties
                .PopupFilterMode = PopupFilterMode.Contains


                .View.OptionsView.ColumnAutoWidth = True
                .View.OptionsView.ShowIndicator = False


                ' FocusLeaveOnTab lets Tab move focus out of the popup view.
                Dim FocusLeaveOnTabCol As ColumnViewOptionsBehavior
                FocusLeaveOnTabCol = .View.OptionsBehavior
                FocusLeaveOnTabCol.FocusLeaveOnTab = True


                'disabling unwanted options

                .View.OptionsView.ShowColumnHeaders = True

                ' Must come before any Columns access below, since the popup view has no columns
                ' until they are populated from the data source.
                .PopulateViewColumns()

                .View.Columns(field_name_to_hide).Visible = False

                'font setting
                .View.Columns("aldescptn").AppearanceHeader.Font = New Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))
                .View.Columns("aldescptn").AppearanceCell.Font = New Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold), System.Drawing.FontStyle))

                'custome column header
                .View.Columns("aldescptn").Caption = "DESCRIPTION"

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[InitializeRepositoryItemSearchLookUp]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the add/less master list in showorder order, with descriptions upper-cased. If the
    ''' query throws, the message is shown and the empty table created above is returned, which
    ''' leaves the lookup without items.
    ''' </summary>
    Private Function GetAddLessMasterForSearchLookUp(ByVal mysql_conn As MySqlConnection) As DataTable

        Dim al_query_master_result As New DataTable
        Dim sqlstr As String = ""

        Try

            sqlstr = "select trnasid,upper(aldescptn) as aldescptn from addless_master order by showorder;"
            al_query_master_result = comn_func.GetData(sqlstr, mysql_conn, False)

        Catch ex As Exception
            XtraMessageBox.Show("[GetAddLessMasterForSearchLookUp]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return al_query_master_result

    End Function

    ''' <summary>
    ''' Builds a new search lookup on each call and assigns it to the description column, so calling
    ''' it again reloads the list from addless_master. DisplayMember and ValueMember are both
    ''' aldescptn, so the cell value is the upper-cased description text, and trnasid is loaded only
    ''' to be hidden.
    ''' </summary>
    Public Sub RefreshAddLessDescriptionDataSource(ByVal grid_view As GridView, ByVal mysqlconn As MySqlConnection)

        Try

            Dim repositoryitemsearchlookup_al_description As RepositoryItemSearchLookUpEdit = New RepositoryItemSearchLookUpEdit()

            With repositoryitemsearchlookup_al_description

                .DataSource = GetAddLessMasterForSearchLookUp(mysqlconn)
                .DisplayMember = "aldescptn"
                .ValueMember = "aldescptn"

                InitializeRepositoryItemSearchLookUp(repositoryitemsearchlookup_al_description, "trnasid")

            End With

            grid_view.Columns("description").ColumnEdit = repositoryitemsearchlookup_al_description

        Catch ex As Exception

            XtraMessageBox.Show("[RefreshAddLessDescriptionDataSource]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub grid_view_FocusedColumnChanged()
    End Sub

    ''' <summary>
    ''' Validates the value in the editor being closed, according to the focused column. A
    ''' description must be non-null and must not repeat another row; postinaccount accepts
    ''' anything; every other editable column (rate, on amount, amount) must hold a number above 0,
    ''' so 0 or -5 is rejected with "Invalid value".
    ''' </summary>
    Private Sub GridView_al_ValidatingEditor(ByVal sender As Object, ByVal e As BaseContainerValidateEditorEventArgs)

        Dim view As GridView = TryCast(sender, GridView)

        Select Case view.FocusedColumn.FieldName.ToLower
            Case "description"

                Dim error_text_to_show As String = ""
                If IsNothing(e.Value) Then
                    e.Valid = False
                    e.ErrorText = "Blank not valid"
                Else
                    ' The duplicate check reads the active editor's text from grid_view_al rather
                    ' than e.Value.
                    e.Valid = Check_al_description_duplicate(error_text_to_show)
                    If e.Valid Then
                        e.ErrorText = ""
                    Else
                        'duplicate
                        e.ErrorText = error_text_to_show
                    End If
                End If

            Case "postinaccount"

            Case Else

                e.ErrorText = "Invalid value"

                If IsDBNull(e.Value) Then
                    e.Valid = False
                ElseIf Convert.ToDouble(e.Value) <= 0 Then
                    e.Valid = False
                Else
                    e.Valid = True
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Compares the active editor's text, lower-cased, with the lower-cased description of every
    ''' other data row, so "Freight" and "FREIGHT" count as duplicates. Returns True only after at
    ''' least one other row was compared with no match; blank text or the first match returns False
    ''' and sets error_text. Example: typing "Cartage" while another row holds "CARTAGE" stops at
    ''' that row with "Duplicate".
    ''' </summary>
    Private Function Check_al_description_duplicate(ByRef error_text As String) As Boolean

        Dim isok As Boolean = False
        Dim al_this_row_description As String = ""
        Dim al_other_row_description As String = ""

        Try

            al_this_row_description = grid_view_al.ActiveEditor.Text.ToLower

            If al_this_row_description.Trim.Length > 0 Then
                For i = 0 To grid_view_al.DataRowCount - 1
                    ' Data-row handles run from 0 to DataRowCount - 1 here because grouping is
                    ' disabled, so i can be compared with FocusedRowHandle to skip the row being
                    ' edited.
                    If i = grid_view_al.FocusedRowHandle Then
                        'skip
                    Else
                        al_other_row_description = grid_view_al.GetRowCellValue(i, "description").ToLower

                        If al_this_row_description.Equals(al_other_row_description) Then
                            error_text = "Duplicate"
                            isok = False
                            Exit For
                        Else
                            isok = True
                        End If
                    End If
                Next
            Else
                error_text = "Blank not valid"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Check_al_description_duplicate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return isok

    End Function

    Private Sub GridView_al_ValidateRow(ByVal sender As Object, ByVal e As ValidateRowEventArgs)
    End Sub

    Private Sub GridView_al_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)
    End Sub

    Private Sub GridView_al_CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)
    End Sub

    Private Sub GridView_al_ShownEditor(ByVal sender As Object, ByVal e As EventArgs)
        'editors are never shows ever.. setting is cleared when new row is added or any row is updated.. 
        ' set it and prevent it
        Dim view As GridView = TryCast(sender, GridView)
        ' Marking each opened editor as modified makes the view run ValidatingEditor when the
        ' editor closes even if nothing was typed, so an untouched blank description is still
        ' rejected.
        view.ActiveEditor.IsModified = True
    End Sub

    Private Sub RepositoryItemCheckEdit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

End Class
