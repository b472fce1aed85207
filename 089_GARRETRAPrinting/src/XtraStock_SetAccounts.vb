''' <summary>
''' Lets the user choose which accounts belong to each stock type and saves that choice as an id
''' list on the stock type's row. The constructor opens one MySQL connection, and every query and
''' the save in the form share it. XShow builds the account grid, fills the stock-type list and
''' shows the form modally. Picking a stock type reloads its stored list and ticks the matching grid
''' rows. Ticking rows updates a counter and turns Save on or off by whether any row is ticked, and
''' Save writes the ticked ids back. Closing the form runs CloseMe, which disposes the grid and the
''' connection.
''' </summary>
Public Class XtraStock_SetAccounts
    Dim services As RaldaDor.Services.Fetch
    Dim comn_func As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Opened once in the constructor and reused by every query and the save; CloseMe disposes it.
    ''' </summary>
    Dim mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    Dim company_id As Integer

    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc

        ' If opening fails, the error is shown and the form disposes itself, and XShow then
        ' returns without showing anything.
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer)
        ' The constructor has already closed the form if the connection could not be opened.
        If Me.IsDisposed OrElse IsNothing(comn_func) Then
            Exit Sub
        End If
        Me.Text = "Set Accounts for Stock Report"
        company_id = companyid
        LBL_AC_COUNTER.Text = ""
        BTN_SAVE.Enabled = False
        ' The grid must be filled before the stock types. Selecting the first type runs
        ' SetSelectedAccounts, which ticks grid rows by account id, so the rows must already
        ' exist.
        SetGridControl()


        ' The dialog is shown only when at least one stock type loaded. Otherwise the form
        ' disposes itself without ever appearing.
        If LoadStockTypes() Then
            Me.ShowDialog(parent)
        Else
            CloseMe() ' close me...by mysef
        End If
    End Sub

    Private Function LoadStockTypes() As Boolean
        Dim flag As Boolean = False
        Dim qry As String = ""
        Dim ds As New DataTable
        Try

            qry = "select stktypes from stktype order by stktypes;"
            ds = comn_func.GetData(qry, mysql_conn, False)
            If ds.Rows.Count > 0 Then
                With CMB_STOCK_TYPE.Properties
                    ' Clearing first makes the combo hold exactly the returned rows, in name
                    ' order.
                    .Items.Clear()
                    .BeginUpdate()
                    For Each row As DataRow In ds.Rows
                        .Items.Add(row.Item("stktypes"))
                    Next
                    .EndUpdate()
                End With
                ' Moving from no selection to the first item raises SelectedIndexChanged, which
                ' loads that type's saved accounts into the grid.
                CMB_STOCK_TYPE.SelectedIndex = 0
                flag = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no stock type found! Add it from menu point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            flag = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStockTypes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The names were already added to the combo, so the table is no longer needed on
            ' either path.
            If IsNothing(ds) = False Then
                ds.Dispose()
            End If
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Runs from the constructor on a failed connection, from XShow when no types load, and from
    ''' FormClosing, so it can run more than once. Errors while disposing the grid or form are
    ''' swallowed, and the connection is still released in Finally.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me.GRD_CTRL.Dispose()
            Me.GRD_VIEW.Dispose()
            comn_func = Nothing
            services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch iex As Exception
        Finally
            If IsNothing(mysql_conn) = False Then
                ' State is an enum converted to Boolean, so any state other than Closed (zero)
                ' counts as true and the connection is disposed.
                If mysql_conn.State Then
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub XtraStockReportSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()

    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub XtraStockReportSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 alone closes the form and Ctrl+S alone saves. Both go through the buttons rather than
        ' calling the handlers directly.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Windows.Forms.Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Windows.Forms.Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored account list of the chosen stock type as ticks in the grid. For example, a
    ''' stored value "(12,15)" becomes "12,15", then the pieces "12" and "15". The label then reads
    ''' "2 accounts selected", and the rows with id 12 and 15 get sel "1".
    ''' </summary>
    Private Sub SetSelectedAccounts()
        Dim qry As String = ""
        Dim res As New DataTable
        Dim allacs As String = ""
        Dim splitted As String() = Nothing
        Dim stocktypeid As Integer = 0
        Try
            LBL_AC_COUNTER.Text = "0 account selected"
            ' Every row is unticked and Save is disabled first. A type with no stored list, or a
            ' failed lookup, therefore leaves nothing ticked.
            SetCellChecked(0, True)
            BTN_SAVE.Enabled = False
            stocktypeid = comn_func.GetStockTypeID(CMB_STOCK_TYPE.Text, mysql_conn)
            ' The stock type's id is looked up from the combo text, and its acids column holds the
            ' list written by SaveData.
            qry = "select acids from stktype where (trnasid='" & stocktypeid & "');"
            res = comn_func.GetData(qry, mysql_conn, False)
            If res.Rows.Count > 0 Then
                allacs = res.Rows(0).Item("acids").ToString.Trim
                If allacs.Trim.Length > 0 Then
                    ' The brackets and surrounding spaces that GetSelectedAcIds adds are removed
                    ' before splitting.
                    allacs = allacs.Replace("(", "").Replace(")", "").Trim
                    If allacs.Contains(",") Then
                        splitted = allacs.Split(",")
                    Else
                        ' A single id with no comma becomes a one-element array, so the loop below
                        ' still runs once.
                        splitted = {allacs}
                    End If
                    If splitted.Length > 1 Then
                        LBL_AC_COUNTER.Text = splitted.Length.ToString & " accounts selected"
                    Else
                        LBL_AC_COUNTER.Text = splitted.Length.ToString & " account selected"
                    End If
                    For i As Integer = 0 To splitted.Length - 1
                        ' Val tolerates spaces around a piece. A piece that is not a number gives
                        ' 0 and ticks only a row whose id is 0.
                        SetCellChecked(Val(splitted(i)), False)
                    Next
                    ' Save is enabled whenever a non-empty list was stored, even before the user
                    ' changes any tick.
                    BTN_SAVE.Enabled = True
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetSelectedAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(res) = False Then
                res.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' In reset mode, acid is ignored and every row's sel becomes "0". Otherwise each row whose id
    ''' equals acid gets "1" and other rows keep their value, so repeated calls add up ticks.
    ''' </summary>
    Private Sub SetCellChecked(ByVal acid As Integer, Optional ByVal reset As Boolean = False)
        Dim index As Integer = 0
        Try
            For i As Integer = 0 To GRD_VIEW.RowCount - 1
                If reset = True Then
                    GRD_VIEW.SetRowCellValue(i, "sel", "0")
                Else
                    If GRD_VIEW.GetRowCellValue(i, "id") = acid Then
                        GRD_VIEW.SetRowCellValue(i, "sel", "1")
                    End If
                End If
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCellChecked]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Counts rows whose sel cell displays "1", the check editor's checked display text, and writes
    ''' the counter. Returns True when at least one row is ticked, and the check handler uses that
    ''' for the Save button.
    ''' </summary>
    Private Function CheckCheckedStatus() As Boolean
        Dim ret As Boolean = False
        Dim selcount As Integer = 0
        Try
            For i As Integer = 0 To GRD_VIEW.RowCount - 1
                If GRD_VIEW.GetRowCellDisplayText(i, "sel") = "1" Then
                    selcount += 1
                    ret = True
                End If
            Next

            ' Only counts above 1 get the plural; zero reads "0 account selected".
            If selcount > 1 Then
                LBL_AC_COUNTER.Text = selcount.ToString & " accounts selected"
            Else
                LBL_AC_COUNTER.Text = selcount.ToString & " account selected"
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckCheckedStatus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Sub SetGridControl()
        Dim sfieldname As String = ""
        GRD_CTRL.BeginUpdate()
        GRD_CTRL.DataSource = Nothing
        GRD_VIEW.Columns.Clear()
        ' Columns are generated from the returned table here, and the loop below then adjusts
        ' them.
        GRD_CTRL.DataSource = Me.GetStockTypeAccounts()
        GRD_CTRL.EndUpdate()
        With GRD_VIEW
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In .Columns
                sfieldname = column.FieldName
                Select Case sfieldname
                    ' Module and account are display-only, so focus and editing go only to the
                    ' tick column.
                    Case "menu"
                        column.Caption = "MODULES"
                        column.Width = 100
                        .Columns(sfieldname).OptionsColumn.AllowEdit = False
                        .Columns(sfieldname).OptionsColumn.AllowFocus = False
                        .Columns(sfieldname).OptionsColumn.ReadOnly = True
                    Case "account"
                        column.Caption = "ACCOUNTS"
                        .Columns(sfieldname).OptionsColumn.AllowEdit = False
                        .Columns(sfieldname).OptionsColumn.AllowFocus = False
                        .Columns(sfieldname).OptionsColumn.ReadOnly = True
                    ' The query returns sel as the strings "0" and "1", so the check editor maps
                    ' those strings instead of Booleans. The code that counts or collects ticks
                    ' compares against the display text "1".
                    Case "sel"
                        column.Caption = " "
                        column.Width = 60

                        Dim repositoryItemCheckEdit2 As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
                        AddHandler repositoryItemCheckEdit2.CheckedChanged, AddressOf RepositoryItemCheckEdit_CheckedChanged
                        repositoryItemCheckEdit2.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.CheckBox4
                        repositoryItemCheckEdit2.ValueChecked = "1"
                        repositoryItemCheckEdit2.ValueUnchecked = "0"
                        repositoryItemCheckEdit2.DisplayValueChecked = "1"
                        repositoryItemCheckEdit2.DisplayValueUnchecked = "0"
                        .Columns(sfieldname).ColumnEdit = repositoryItemCheckEdit2
                    ' The id column is hidden but still read by SetCellChecked and
                    ' GetSelectedAcIds.
                    Case Else
                        .Columns(sfieldname).Visible = False
                End Select
            Next

            .OptionsNavigation.EnterMoveNextColumn = True
            .OptionsNavigation.UseTabKey = False
            .OptionsNavigation.UseOfficePageNavigation = True
            .OptionsBehavior.AutoPopulateColumns = False
            .OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Default
            .OptionsView.ShowColumnHeaders = True
            .OptionsView.ColumnAutoWidth = True
            .OptionsView.ShowGroupPanel = False
            .OptionsView.ShowAutoFilterRow = False
            .OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
            .OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
            .OptionsView.ShowFooter = False
            .OptionsView.ShowIndicator = False
            .OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Default
            .OptionsFilter.AllowFilterEditor = False

            .OptionsCustomization.AllowFilter = False
            .OptionsCustomization.AllowColumnMoving = False
            .OptionsCustomization.AllowColumnResizing = True

            .OptionsCustomization.AllowSort = False
            .OptionsCustomization.AllowGroup = False

            .OptionsMenu.EnableColumnMenu = False
            .OptionsMenu.EnableFooterMenu = False
            .OptionsMenu.EnableGroupPanelMenu = False
            .OptionsMenu.EnableGroupRowMenu = False

            .OptionsSelection.MultiSelect = False
            .OptionsSelection.EnableAppearanceFocusedCell = True
            .FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
            .BestFitColumns()
        End With

    End Sub

    ''' <summary>
    ''' The sender is the in-place check editor. Its state is written into the focused row at once,
    ''' so the count below sees the change.
    ''' </summary>
    Private Sub RepositoryItemCheckEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim row As DataRow = GRD_VIEW.GetDataRow(GRD_VIEW.FocusedRowHandle)
        Dim checkEdit = DirectCast(sender, DevExpress.XtraEditors.CheckEdit)
        If checkEdit.CheckState = CheckState.Checked Then
            GRD_VIEW.SetRowCellValue(GRD_VIEW.FocusedRowHandle, "sel", "1")
        Else
            GRD_VIEW.SetRowCellValue(GRD_VIEW.FocusedRowHandle, "sel", "0")
        End If
        ' Save stays enabled only while at least one row is ticked.
        BTN_SAVE.Enabled = CheckCheckedStatus()
    End Sub

    Private Sub CMB_STOCK_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_STOCK_TYPE.SelectedIndexChanged
        ' Each type change discards the current ticks and reloads that type's stored list.
        SetSelectedAccounts()
    End Sub

    ''' <summary>
    ''' Builds the selectable accounts: accounts of actype 1 that billmaster links to menu types
    ''' within the listed ranges. The parent menu name becomes the upper-cased module label, with
    ''' 'purchase' shown as 'GREY PURCHASE'.
    ''' </summary>
    Private Function GetStockTypeAccounts() As DataTable
        Dim ds As New DataTable
        Dim qry As String = ""
        Try
            ' Grouping by billmaster.mnuactransid lists each account once, even when several menu
            ' types use it. Every row starts with sel '0', and SetSelectedAccounts ticks rows
            ' afterwards.
            qry = "select upper(case when menumaster.parantmenu='purchase' then 'grey purchase' else menumaster.parantmenu end) as menu,accountmaster.acname as account,accountmaster.trnasid as id,'0' as sel " &
                     " from billmaster left join accountmaster on (billmaster.mnuactransid= accountmaster.`trnasid`) left join menumaster on (billmaster.menutype=menumaster.menutype) where(accountmaster.actype = 1) and " &
                     " ( billmaster.menutype between 101 and 199 or billmaster.menutype between 201 and 299 or" &
                     " billmaster.menutype between 601 and 699 or billmaster.menutype between 701 and 799 or" &
                     " billmaster.menutype between 1101 and 1199 or billmaster.menutype between 3201 and 3299 or" &
                     " billmaster.menutype between 4101 and 4199 or billmaster.menutype between 5201 and 5299 or" &
                     " billmaster.menutype between 6101 and 6199" &
                     " ) group by billmaster.mnuactransid order by menumaster.menutype, menu, account;"
            ds = comn_func.GetData(qry, mysql_conn, False)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStockTypes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' On error, the empty table created above is returned, so the grid shows no rows.
        Return ds
    End Function

    ''' <summary>
    ''' Overwrites the stored account list of the currently chosen stock type with the ids ticked in
    ''' the grid.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim flag As Boolean = False
        Dim qry As String = ""
        Dim stktypeid As Integer = 0
        Try

            stktypeid = comn_func.GetStockTypeID(CMB_STOCK_TYPE.Text, mysql_conn)
            ' Both values are passed as parameters, and the id comes from the same combo-text
            ' lookup SetSelectedAccounts uses.
            qry = "update stktype set acids=@acids where (trnasid=@param_trnasid); commit;"
            Using command As New MySql.Data.MySqlClient.MySqlCommand(qry, mysql_conn)
                With command
                    .CommandTimeout = mysql_conn.ConnectionTimeout
                    .Parameters.AddWithValue("@acids", GetSelectedAcIds())
                    .Parameters.AddWithValue("@param_trnasid", stktypeid)
                    .ExecuteNonQuery()
                    ' True means only that the statement ran without error, even if no stock type
                    ' row matched the id.
                    flag = True
                End With
            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Joins the ids of ticked rows into the stored format. For example, ticked ids 12 and 15 give
    ''' "12,15,", then "12,15", then " (12,15) ". SetSelectedAccounts trims and strips those outer
    ''' characters when reading the value back.
    ''' </summary>
    Private Function GetSelectedAcIds() As String
        Dim idlist As String = ""
        Try
            For i As Integer = 0 To GRD_VIEW.RowCount - 1
                If GRD_VIEW.GetRowCellDisplayText(i, "sel") = "1" Then
                    idlist &= GRD_VIEW.GetRowCellValue(i, "id").ToString & ","
                End If
            Next
            ' With nothing ticked no comma is added, so the result stays an empty string.
            If idlist.Contains(",") Then
                idlist = Mid(idlist, 1, idlist.Length - 1).Trim
                idlist = " (" & idlist & ") "
            End If
        Catch ex As Exception
            ' On error an empty string is returned.
            idlist = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSelectedAcIds]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return idlist
    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' On failure, SaveData has already shown the error. On success, focus goes back to the
        ' stock type selector so another type can be picked.
        If SaveData() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Account setting has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CMB_STOCK_TYPE.Focus()
        End If
    End Sub

End Class
