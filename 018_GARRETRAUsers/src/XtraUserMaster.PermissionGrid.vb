' Builds the four permission grids of the user master form and keeps their check boxes in step
' with the bound tables. SetPermissionGridCtrls binds each grid to a fresh source: a company query
' run through usermanage.GetData, two tables built from the enabled drop-down items of menu_strip,
' and a fixed list of actions. It then walks the generated columns by field name to caption the
' label column, attach check editors to the flag columns and hide everything else. Every flag is
' stored as the string "1" or "0", and the CheckedChanged handlers write that string into the
' focused row. The builder functions must therefore produce exactly the column names the setup
' loops match on.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports MySql.Data.MySqlClient
Partial Public Class XtraUserMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Grid Setup"


    ''' <summary>
    ''' Repeats one pattern for four grids: set view options, unbind, clear columns, bind the new
    ''' source, then configure the columns the grid generated from it. Calling this again rebuilds
    ''' the columns and creates new check editors, each with its own handler subscription. Any
    ''' exception stops the remaining setup and is reported in a message box.
    ''' </summary>
    Private Sub SetPermissionGridCtrls()
        Dim GrdCol As GridColumn
        Dim ColName, sqlstring As String
        ' GRID COLUMN SETUP
        ColName = ""
        sqlstring = ""
        Try
            'COMPANY COLUMN SETUP
            sqlstring = "select trnasid,coname, '0' as permit from companymaster order by trnasid; "
            GrdViewCompanies.OptionsView.ShowGroupPanel = False
            GrdViewCompanies.OptionsView.ShowFooter = False
            GrdViewCompanies.OptionsView.ShowIndicator = False
            ' BeginUpdate and EndUpdate bracket the unbind, column clear and rebind so the grid
            ' redraws once. Clearing Columns before setting DataSource lets the grid create one
            ' column per field of the new table instead of keeping the previous layout.
            GrdCtrlCompany.BeginUpdate()
            GrdCtrlCompany.DataSource = Nothing
            GrdViewCompanies.Columns.Clear()
            GrdViewCompanies.OptionsCustomization.AllowFilter = False

            GrdCtrlCompany.DataSource = usermanage.GetData(sqlstring, mysqlConn)
            GrdCtrlCompany.EndUpdate()
            With GrdViewCompanies
                ' Field names are compared in lower case, so the match does not depend on the case
                ' the source returns. Fields not named in a case are hidden rather than removed,
                ' so their values stay in the row.
                For Each GrdCol In .Columns
                    ColName = GrdCol.FieldName
                    Select Case ColName.ToLower

                        Case "coname"
                            GrdCol.Caption = "COMPANIES"
                            GrdCol.Width = 170
                            ' The company name is display only: it cannot be edited or focused, so
                            ' only the permit cell takes input.
                            .Columns.Item(ColName).OptionsColumn.AllowEdit = False
                            .Columns.Item(ColName).OptionsColumn.AllowFocus = False
                            .Columns.Item(ColName).OptionsColumn.ReadOnly = True
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True


                        Case "permit"
                            GrdCol.Caption = "PERMIT"
                            GrdCol.Width = 30


                            ' A new editor is made on every call. Its CheckedChanged goes to
                            ' repo_company_check_edit_CheckedChanged, which copies the state into
                            ' the focused row.
                            Dim repo_company_check_edit As New RepositoryItemCheckEdit
                            AddHandler repo_company_check_edit.CheckedChanged, AddressOf repo_company_check_edit_CheckedChanged

                            repo_company_check_edit.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            ' The checked and unchecked values are the strings "1" and "0",
                            ' matching the string column, so the editor reads and writes the cell
                            ' without conversion.
                            repo_company_check_edit.ValueChecked = "1"
                            repo_company_check_edit.ValueUnchecked = "0"
                            repo_company_check_edit.DisplayValueChecked = "1"
                            repo_company_check_edit.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_company_check_edit
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case Else
                            .Columns.Item(ColName).Visible = False

                    End Select
                Next
            End With

            'MENU COLUMN SETUP
            GrdViewMenus.OptionsView.ShowGroupPanel = False
            GrdViewMenus.OptionsView.ShowFooter = False
            GrdViewMenus.OptionsView.ShowIndicator = False
            GrdCtrlMenus.BeginUpdate()
            GrdCtrlMenus.DataSource = Nothing
            GrdViewMenus.Columns.Clear()
            GrdViewMenus.OptionsCustomization.AllowFilter = False

            ' The transaction table has the columns menu, permit, addnew, edit, remove and tag.
            ' The cases below match the first five by name, and tag is hidden by Case Else.
            GrdCtrlMenus.DataSource = GetTransactionMenuItems()
            GrdCtrlMenus.EndUpdate()
            With GrdViewMenus
                For Each GrdCol In .Columns
                    ColName = GrdCol.FieldName
                    Select Case ColName.ToLower

                        Case "menu"
                            GrdCol.Caption = "TRANSACTION MENUS"
                            GrdCol.Width = 150
                            ' As with companies, the menu label cannot be edited or focused.
                            .Columns.Item(ColName).OptionsColumn.AllowEdit = False
                            .Columns.Item(ColName).OptionsColumn.AllowFocus = False
                            .Columns.Item(ColName).OptionsColumn.ReadOnly = True
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case "permit"
                            GrdCol.Caption = "PERMIT"
                            GrdCol.Width = 40

                            'Add Handler
                            Dim repo_menu_check_permit As New RepositoryItemCheckEdit
                            ' The permit flag of a transaction menu gets its own editor and
                            ' handler, separate from the add, edit and delete flags.
                            AddHandler repo_menu_check_permit.CheckedChanged, AddressOf repo_menu_check_permit_CheckedChanged

                            repo_menu_check_permit.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_menu_check_permit.ValueChecked = "1"
                            repo_menu_check_permit.ValueUnchecked = "0"
                            repo_menu_check_permit.DisplayValueChecked = "1"
                            repo_menu_check_permit.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_menu_check_permit
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        ' addnew, edit and remove are independent flags in the same row, each with
                        ' its own editor and handler. For example, a row can hold permit "1" and
                        ' addnew "0".
                        Case "addnew"
                            GrdCol.Caption = "ADD"
                            GrdCol.Width = 30


                            Dim repo_menu_check_addnew As New RepositoryItemCheckEdit
                            AddHandler repo_menu_check_addnew.CheckedChanged, AddressOf repo_menu_check_addnew_CheckedChanged

                            repo_menu_check_addnew.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_menu_check_addnew.ValueChecked = "1"
                            repo_menu_check_addnew.ValueUnchecked = "0"
                            repo_menu_check_addnew.DisplayValueChecked = "1"
                            repo_menu_check_addnew.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_menu_check_addnew
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        ' Same setup as the ADD column, writing the edit field through
                        ' repo_menu_check_edit_CheckedChanged.
                        Case "edit"
                            GrdCol.Caption = "EDIT"
                            GrdCol.Width = 30


                            Dim repo_menu_check_edit As New RepositoryItemCheckEdit
                            AddHandler repo_menu_check_edit.CheckedChanged, AddressOf repo_menu_check_edit_CheckedChanged

                            repo_menu_check_edit.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_menu_check_edit.ValueChecked = "1"
                            repo_menu_check_edit.ValueUnchecked = "0"
                            repo_menu_check_edit.DisplayValueChecked = "1"
                            repo_menu_check_edit.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_menu_check_edit
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        ' The remove field is captioned DEL and follows the same "1"/"0" mapping
                        ' as the other flags.
                        Case "remove"
                            GrdCol.Caption = "DEL"
                            GrdCol.Width = 30


                            Dim repo_menu_check_delete As New RepositoryItemCheckEdit
                            AddHandler repo_menu_check_delete.CheckedChanged, AddressOf repo_menu_check_delete_CheckedChanged

                            repo_menu_check_delete.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_menu_check_delete.ValueChecked = "1"
                            repo_menu_check_delete.ValueUnchecked = "0"
                            repo_menu_check_delete.DisplayValueChecked = "1"
                            repo_menu_check_delete.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_menu_check_delete
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True
                        Case Else
                            .Columns.Item(ColName).Visible = False

                    End Select
                Next
            End With

            'WIN REPORT MENU COLUMN SETUP
            GrdViewWinReport.OptionsView.ShowGroupPanel = False
            GrdViewWinReport.OptionsView.ShowFooter = False
            GrdViewWinReport.OptionsView.ShowIndicator = False
            GrdCtrlWinReport.BeginUpdate()
            GrdCtrlWinReport.DataSource = Nothing
            GrdViewWinReport.Columns.Clear()
            GrdViewWinReport.OptionsCustomization.AllowFilter = False

            ' The win report table carries only menu, permit and tag, so only the label and permit
            ' cases match here.
            GrdCtrlWinReport.DataSource = GetWinReportMenuItems()
            GrdCtrlWinReport.EndUpdate()
            With GrdViewWinReport
                For Each GrdCol In .Columns
                    ColName = GrdCol.FieldName
                    Select Case ColName.ToLower

                        Case "menu"
                            GrdCol.Caption = "WIN REPORT MENUS"
                            GrdCol.Width = 170
                            .Columns.Item(ColName).OptionsColumn.AllowEdit = False
                            .Columns.Item(ColName).OptionsColumn.AllowFocus = False
                            .Columns.Item(ColName).OptionsColumn.ReadOnly = True
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case "permit"
                            GrdCol.Caption = "PERMIT"
                            GrdCol.Width = 40


                            Dim repo_winreport_check_edit As New RepositoryItemCheckEdit
                            ' Toggles in this grid are routed to
                            ' repo_winreport_check_edit_CheckedChanged.
                            AddHandler repo_winreport_check_edit.CheckedChanged, AddressOf repo_winreport_check_edit_CheckedChanged

                            repo_winreport_check_edit.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_winreport_check_edit.ValueChecked = "1"
                            repo_winreport_check_edit.ValueUnchecked = "0"
                            repo_winreport_check_edit.DisplayValueChecked = "1"
                            repo_winreport_check_edit.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_winreport_check_edit
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case Else
                            .Columns.Item(ColName).Visible = False

                    End Select
                Next
            End With

            'MISC MENU COLUMN SETUP
            GrdViewMiscItems.OptionsView.ShowGroupPanel = False
            GrdViewMiscItems.OptionsView.ShowFooter = False
            GrdViewMiscItems.OptionsView.ShowIndicator = False
            GrdCtrlMiscItems.BeginUpdate()
            GrdCtrlMiscItems.DataSource = Nothing
            GrdViewMiscItems.Columns.Clear()
            GrdViewMiscItems.OptionsCustomization.AllowFilter = False

            ' The fixed action list has the same menu, permit and tag shape, so the same cases
            ' apply.
            GrdCtrlMiscItems.DataSource = GetMiscItems()
            GrdCtrlMiscItems.EndUpdate()
            With GrdViewMiscItems
                For Each GrdCol In .Columns
                    ColName = GrdCol.FieldName
                    Select Case ColName.ToLower

                        Case "menu"
                            GrdCol.Caption = "ACTIONS"
                            GrdCol.Width = 170
                            .Columns.Item(ColName).OptionsColumn.AllowEdit = False
                            .Columns.Item(ColName).OptionsColumn.AllowFocus = False
                            .Columns.Item(ColName).OptionsColumn.ReadOnly = True
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case "permit"
                            GrdCol.Caption = "PERMIT"
                            GrdCol.Width = 40


                            Dim repo_miscitem_check_edit As New RepositoryItemCheckEdit
                            ' Toggles in this grid are routed to
                            ' repo_miscitem_check_edit_CheckedChanged.
                            AddHandler repo_miscitem_check_edit.CheckedChanged, AddressOf repo_miscitem_check_edit_CheckedChanged

                            repo_miscitem_check_edit.CheckBoxOptions.Style = CType(6, CheckBoxStyle)
                            repo_miscitem_check_edit.ValueChecked = "1"
                            repo_miscitem_check_edit.ValueUnchecked = "0"
                            repo_miscitem_check_edit.DisplayValueChecked = "1"
                            repo_miscitem_check_edit.DisplayValueUnchecked = "0"
                            .Columns.Item(ColName).ColumnEdit = repo_miscitem_check_edit
                            .Columns.Item(ColName).OptionsColumn.FixedWidth = True
                            .Columns.Item(ColName).OptionsColumn.AllowSort = DefaultBoolean.False
                            .Columns.Item(ColName).OptionsFilter.AllowFilter = False
                            .OptionsView.ColumnAutoWidth = True

                        Case Else
                            .Columns.Item(ColName).Visible = False

                    End Select
                Next
            End With
        Catch ex As Exception
            ' The bracketed method name shows where the failure came from. Grids configured before
            ' the failing step keep their setup.
            XtraMessageBox.Show("[SetPermissionGridCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Builds one row per usable item directly under the mnu_Trans drop-down of menu_strip, with
    ''' four flags that all start at "0". The table is returned even after an exception, holding the
    ''' declared columns and whatever rows were added first. If mnu_Trans is not in
    ''' menu_strip.Items, the lookup yields Nothing. Reading DropDownItems then throws, and after
    ''' the message the caller gets an empty table.
    ''' </summary>
    Private Function GetTransactionMenuItems() As DataTable
        Dim MenuTbl As New DataTable
        Dim TsmItem As ToolStripMenuItem = Nothing
        Dim row As DataRow = Nothing
        Try
            'declare the table structure
            MenuTbl.Columns.Add("menu", GetType(String)).DefaultValue = ""
            MenuTbl.Columns.Add("permit", GetType(String)).DefaultValue = "0"
            MenuTbl.Columns.Add("addnew", GetType(String)).DefaultValue = "0"
            MenuTbl.Columns.Add("edit", GetType(String)).DefaultValue = "0"
            MenuTbl.Columns.Add("remove", GetType(String)).DefaultValue = "0"
            MenuTbl.Columns.Add("tag", GetType(String)).DefaultValue = ""
            'Transaction item
            With menu_strip
                'Transaction
                TsmItem = CType(menu_strip.Items("mnu_Trans"), ToolStripMenuItem)
                ' Only the first level of the drop-down is read; items nested deeper in submenus
                ' are not listed.
                For Each tsMenuIt As ToolStripItem In TsmItem.DropDownItems
                    ' Disabled items, and items whose trimmed text is empty such as a separator,
                    ' are left out of the permission list.
                    If tsMenuIt.Enabled = True Then
                        If tsMenuIt.Text.Trim.Length > 0 Then
                            row = MenuTbl.NewRow
                            ' Every ampersand is removed and the text is upper-cased. For example,
                            ' "&Sales Entry" becomes "SALES ENTRY", and "R&&D" becomes "RD".
                            row("menu") = tsMenuIt.Text.Replace("&", "").ToUpper
                            row("permit") = "0"
                            row("addnew") = "0"
                            row("edit") = "0"
                            row("remove") = "0"
                            ' The item's Tag is copied into the hidden tag column, or an empty
                            ' string when the item has none. This keeps the row linked to its menu
                            ' item alongside the display text.
                            If Not IsNothing(tsMenuIt.Tag) Then
                                row("tag") = tsMenuIt.Tag
                            Else
                                row("tag") = ""
                            End If

                            ' Rows are added in the drop-down's order, which is the order the grid
                            ' shows them.
                            MenuTbl.Rows.Add(row)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTransactionMenuItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TsmItem = Nothing
            row = Nothing
        End Try
        ' Returned after the Finally block, so the caller always receives a table, never Nothing.
        Return MenuTbl
    End Function
    ''' <summary>
    ''' Uses the same filtering and text clean-up as GetTransactionMenuItems, but reads the
    ''' ttsm_winrepo drop-down and keeps a single permit flag per item. A missing ttsm_winrepo ends
    ''' the same way: a message box and an empty table.
    ''' </summary>
    Private Function GetWinReportMenuItems() As DataTable
        Dim MenuTbl As New DataTable
        Dim TsmItem As ToolStripMenuItem = Nothing
        Dim row As DataRow = Nothing
        Try
            'declare the table structure
            MenuTbl.Columns.Add("menu", GetType(String)).DefaultValue = ""
            MenuTbl.Columns.Add("permit", GetType(String)).DefaultValue = "0"
            MenuTbl.Columns.Add("tag", GetType(String)).DefaultValue = ""

            'windows report item
            With menu_strip
                TsmItem = CType(menu_strip.Items("ttsm_winrepo"), ToolStripMenuItem)
                For Each tsMenuIt As ToolStripItem In TsmItem.DropDownItems
                    If tsMenuIt.Enabled = True Then
                        If tsMenuIt.Text.Trim.Length > 0 Then
                            ' permit is not assigned here. NewRow takes the column's DefaultValue,
                            ' so each row still starts at "0".
                            row = MenuTbl.NewRow
                            row("menu") = tsMenuIt.Text.Replace("&", "").ToUpper
                            If Not IsNothing(tsMenuIt.Tag) Then
                                ' A Tag of any type is stored into the string column, and an item
                                ' with no Tag gets an empty string.
                                row("tag") = tsMenuIt.Tag
                            Else
                                row("tag") = ""
                            End If
                            MenuTbl.Rows.Add(row)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetWinReportMenuItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TsmItem = Nothing
            row = Nothing
        End Try
        Return MenuTbl
    End Function
    ''' <summary>
    ''' Returns four fixed actions that are not read from the menu strip, all starting unchecked.
    ''' Their tag is "0" rather than the empty string used for menu items without a tag.
    ''' </summary>
    Private Function GetMiscItems() As DataTable
        Dim tbl As New DataTable
        Dim Tsm As ToolStripMenuItem = Nothing
        Dim row As DataRow = Nothing
        Try

            'Miscellaneous Items
            tbl.Columns.Add("menu", GetType(String)).DefaultValue = ""
            tbl.Columns.Add("permit", GetType(String)).DefaultValue = "0"
            tbl.Columns.Add("tag", GetType(String)).DefaultValue = ""
            'GST
            row = tbl.NewRow
            ' Each label here is shown as is in the ACTIONS column, so editing a label changes
            ' what the grid displays.
            row("menu") = "GST"
            row("permit") = "0"
            row("tag") = "0"
            tbl.Rows.Add(row)
            'Options
            row = tbl.NewRow
            row("menu") = "OPTIONS"
            row("permit") = "0"
            row("tag") = "0"
            tbl.Rows.Add(row)
            'reports 
            row = tbl.NewRow
            row("menu") = "REPORTS (DOS)"
            row("permit") = "0"
            row("tag") = "0"
            tbl.Rows.Add(row)
            'Inventory Reports
            row = tbl.NewRow
            row("menu") = "INVENTORY REPORTS (DOS)"
            row("permit") = "0"
            row("tag") = "0"
            tbl.Rows.Add(row)
        Catch ex As Exception
            XtraMessageBox.Show("[GetMiscItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Tsm = Nothing
            row = Nothing
        End Try
        ' Returned even after an exception, holding the columns and any rows added before it.
        Return tbl
    End Function

    'handler for grd ctrl company
    Private Sub repo_company_check_edit_CheckedChanged(sender As Object, e As EventArgs)
        ' sender is the in-place CheckEdit in the cell being toggled, so FocusedRowHandle
        ' identifies that row. SetRowCellValue puts the string into the bound row as soon as the
        ' box changes. Any state other than Checked, including indeterminate, is stored as "0".
        Dim pck_edit As CheckEdit = CType(sender, CheckEdit)
        If pck_edit.CheckState = CheckState.Checked Then
            GrdViewCompanies.SetRowCellValue(GrdViewCompanies.FocusedRowHandle, "permit", "1")
        Else
            GrdViewCompanies.SetRowCellValue(GrdViewCompanies.FocusedRowHandle, "permit", "0")
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for the permit flag of the transaction menu grid; gv is just a local name for
    ''' GrdViewMenus.
    ''' </summary>
    Private Sub repo_menu_check_permit_CheckedChanged(sender As Object, e As EventArgs)
        Dim pck_edit As CheckEdit = CType(sender, CheckEdit)
        Dim gv = GrdViewMenus
        If pck_edit.CheckState = CheckState.Checked Then
            gv.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "permit", "1")
        Else
            gv.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "permit", "0")
        End If
        gv = Nothing

    End Sub
    'handler for grd ctrl menus
    Private Sub repo_menu_check_addnew_CheckedChanged(sender As Object, e As EventArgs)
        ' Writes only the addnew field of the focused transaction row and leaves its permit, edit
        ' and remove flags unchanged.
        Dim pck_edit As CheckEdit = CType(sender, CheckEdit)
        If pck_edit.CheckState = CheckState.Checked Then
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "addnew", "1")
        Else
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "addnew", "0")
        End If

    End Sub
    ''' <summary>
    ''' Writes only the edit field of the focused transaction row, in the same way as the addnew
    ''' handler.
    ''' </summary>
    Private Sub repo_menu_check_edit_CheckedChanged(sender As Object, e As EventArgs)
        Dim pck_edit As CheckEdit = CType(sender, CheckEdit)
        If pck_edit.CheckState = CheckState.Checked Then
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "edit", "1")
        Else
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "edit", "0")
        End If
    End Sub

#End Region

End Class
