' Handles editing and keyboard movement in two grids of a sales entry form, and reloads the lookup
' data those grids and the list grids depend on. The Add/Less grid recalculates the net amount
' through CalculateNETAmount after each edit, then moves to the next editable cell. The Misc grid
' walks a fixed column path and checks the LR date. RefreshAllData sends each EumRefresh choice to
' one or more loaders. Each loader shows a progress message and wait cursor, and restores both in
' Finally. The combo-list loaders join a field from every row of every returned table with "|" and
' clear the target list before rebuilding it.
Imports RaldaDor.Services
Imports RaldaDor.Helpers
Imports util = SAFunctions.Utility
Imports System.Data.SqlClient
Imports SAConstants.Constants
Imports sysmanage.clsAssignPrintSetting
Imports CtlgEPT.EPT
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

#Region "variable"
#End Region

#Region "AddLess Grid"

    ''' <summary>
    ''' Checks the edited cell according to its column. A False result from CalculateNETAmount sends
    ''' focus back to Description and skips navigation. Otherwise FindNextEditableCol picks the next
    ''' cell: -2 appends a row, -1 goes to the next row (appending one when on the last row), and
    ''' any other value is the column to move to. Because Exit Sub inside Try still runs Finally,
    ''' serial numbers are renumbered after every exit path.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                ' With one row or fewer there is no data row to work on, and edits to row 0 are
                ' ignored.
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(False)
                ElseIf e.Col = flxALCols.Description Then
                    ' A non-empty description is resolved for this row by SearchAddLessDescription
                    ' before the totals are recalculated; an empty one is refused and focus stays
                    ' on the column.
                    If .Item(e.Row, e.Col) <> "" And Not IsNothing(.Item(e.Row, e.Col)) Then
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If Not CalculateNETAmount(False) Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' The amount must be positive. A zero or negative value keeps focus on this
                    ' column without recalculating.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    Else
                        ' Percentage rows (matched without regard to case) are capped at 100. For
                        ' example, 12.5 is accepted and recalculated, while 150 is reset to 0 with
                        ' a message. Other kinds only need to be positive.
                        If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                            If .Item(e.Row, e.Col) > 100 Then
                                .Item(e.Row, e.Col) = 0
                                MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Col = e.Col
                                Exit Sub
                            Else
                                If Not CalculateNETAmount(False) Then
                                    .Col = flxALCols.Description
                                    Exit Sub
                                End If
                            End If
                        Else
                            If Not CalculateNETAmount(False) Then
                                .Col = flxALCols.Description
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If Not CalculateNETAmount(False) Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If
                ' Navigation runs only when no branch above exited early.
                Dim nextCol As Integer = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                Select Case nextCol
                    Case -2
                        InsertNewRowAtLast(flx_AddLess)
                        FocusToColumn()
                    Case -1
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRowAtLast(flx_AddLess)
                        Else
                            .Row = e.Row + 1
                        End If
                        FocusToColumn()
                    Case Else
                        .Col = nextCol
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # AE")
        Finally
            SetGrdSrNos(flx_AddLess)
        End Try
    End Sub
#End Region

#Region "Misc. Grid"

    ''' <summary>
    ''' Moves along columns 1, 3, 5 and 7 in that order. After column 7 it goes to column 1 of the
    ''' next row, or to the save button on the last row. Only row 0 column 3 is validated as the LR
    ''' date. A text that cannot be parsed as a date throws and is reported by the Catch.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        .Col = 3
                    Case 3
                        If (e.Row = 0) Then
                            ' The LR date must be no earlier than the bill date in txtmsk_Date and
                            ' no later than MCalendar.MaxDate. A date outside that range is
                            ' replaced with the bill date, and editing continues at column 5.
                            If DateTime.Parse(.Item(e.Row, e.Col).ToString) < DateTime.Parse(txtmsk_Date.Text) Or DateTime.Parse(.Item(e.Row, e.Col).ToString) > MCalendar.MaxDate Then
                                MsgBox("Invalid LR Date." & vbNewLine & "Check the Bill date or Ending date of this Accounting Period.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Item(e.Row, e.Col) = txtmsk_Date.Text
                                .Col = 5
                            Else
                                .Col = 5
                            End If
                        Else
                            .Col = 5
                        End If
                    Case 5
                        .Col = 7
                    Case 7
                        If e.Row < .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = 1
                        Else
                            btn_Save.Focus()
                        End If
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # AE")
        End Try
    End Sub
    ''' <summary>
    ''' Columns whose display back colour equals _bckColor are treated as not editable. Editing is
    ''' cancelled there and allowed everywhere else.
    ''' </summary>
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub
    ''' <summary>
    ''' Places the cursor at row 0 column 1, where the AfterEdit column path begins.
    ''' </summary>
    Private Sub flx_Misc_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        flx_Misc.Row = 0
        flx_Misc.Col = 1
    End Sub

    ''' <summary>
    ''' Delete blanks the current cell, except the LR date at row 0 column 3, which must always keep
    ''' a value. Escape moves focus to the save button.
    ''' </summary>
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor
            If e.KeyCode = Keys.Delete Then
                With flx_Misc
                    If .Row = 0 And .Col = 3 Then
                        MessageBox.Show("LR Date can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        .Item(.Row, .Col) = ""
                    End If
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "fMisc_KDn # F2 Force")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Asc of the typed character is compared with Keys.Enter (13) and Keys.Escape (27). Enter on a
    ''' column coloured _bckColor steps one column right, past the cell that cannot be edited.
    ''' </summary>
    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            With flx_Misc
                If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
                    If .Cols(.Col).StyleDisplay.BackColor = _bckColor Then
                        .Col += 1
                    End If
                ElseIf Asc(e.KeyChar) = Windows.Forms.Keys.Escape Then
                    btn_Save.Focus()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub

#End Region

#Region "Refreshing Data"
    ''' <summary>
    ''' Refreshes the selected datasources of the form.
    ''' </summary>
    ''' <returns>Returns true if data refreshed succesfully, false if not.</returns>

    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        ' Stays False only if an exception reaches this method. Each loader catches and reports
        ' its own exceptions, so a failure inside one still returns True. A value matching no case
        ' also returns True without loading anything.
        Dim success As Boolean = False
        Try
            Select Case Refreshing
                ' All runs every loader in turn, so the progress message shows each stage one
                ' after another.
                Case EumRefresh.All
                    RefreshAccountList()
                    RefreshDesignList()
                    LoadAddLessDescriptionsToGrd()
                    LoadHasteToGrd()
                    LoadTransporterToGrd()
                    LoadBrokerToGrd()
                Case EumRefresh.Transporter
                    LoadTransporterToGrd()
                Case EumRefresh.Broker
                    LoadBrokerToGrd()
                Case EumRefresh.Haste
                    LoadHasteToGrd()
                Case EumRefresh.AccountList
                    RefreshAccountList()
                Case EumRefresh.ItemList
                    RefreshDesignList()
                Case EumRefresh.EntryType
                    LoadAddLessDescriptionsToGrd()
            End Select
            success = True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Fills the account list grid with refreshed account data.
    ''' </summary>

    Private Sub RefreshAccountList()
        Dim AccDataSet As New DataSet
        Dim AccDataSource As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Account List")
            ' Loads accounts for the current company with the sales transaction nature. The grid
            ' is bound to the first table of the result.
            AccDataSet = Services.GetAccountMasterForLister("", _CompanyID, 0, RaldaDor.Services.Fetch.TransactionNature.Sales, ACCOUNT_AUTO_CASTING, conn)
            ' Lets the form repaint the progress message before the grid is rebound.
            Application.DoEvents()
            AccDataSource = AccDataSet.Tables(0)
            With flx_AccList
                .DataSource = AccDataSource
                ' The list panel is kept 110 pixels narrower than the header group box.
                pnl_AccList.Width = gpBx_Head_1.Width - 110
                ' These column names must exist in the returned table. A missing one raises an
                ' exception, caught below, and the remaining layout steps are left undone.
                .Cols("TDS").Visible = False
                .Cols("Person").Visible = False
                .Cols("AcSDays").Visible = False
                .Cols("TrnasID").Visible = False
                .Cols("AcTypeGrpID").Visible = False
                .Cols("AcType").Visible = False
                .Cols("CompanyID").Visible = False
                ' Widths are chosen by screen width band: 800–999 and 1024–1099 have their own
                ' sets. Everything else falls to Else, including 1000–1023 and widths under 800.
                ' For example, a width of 1280 gets Reference 250 and GroupName 200.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols("Reference").Width = 200
                    .Cols("Address").Width = 250

                    .Cols("Areas").Width = 100
                    .Cols("City").Width = 100
                    .Cols("State").Width = 90

                    .Cols("GroupName").Width = 110
                    .Cols("PAN").Width = 80
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols("Reference").Width = 189
                    .Cols("Address").Width = 350

                    .Cols("Areas").Width = 100
                    .Cols("City").Width = 100
                    .Cols("State").Width = 100

                    .Cols("GroupName").Width = 110
                    .Cols("PAN").Width = 80
                Else
                    .Cols("Reference").Width = 250
                    .Cols("Address").Width = 300
                    .Cols("GroupName").Width = 200
                    .Cols("Areas").Width = 100
                    .Cols("City").Width = 100
                    .Cols("State").Width = 100
                    .Cols("PAN").Width = 80
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshAccountList")
        Finally
            AccDataSet.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the design list grid with refreshed design data.
    ''' </summary>

    Private Sub RefreshDesignList()
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Design List")
            ' The design list panel uses a fixed width of 700 whatever the screen size.
            pnl_ItemList.Width = 700
            With flx_designList
                .DataSource = Services.GetDesignMasterForLister(0, conn)
                .Cols("DESIGN").Width = 150
                .Cols("ITEMNAME").Width = 250
                .Cols("RATE").Width = 80
                .Cols("CUT").Width = 100
                .Cols("BARCTAG").Width = 100
                .Cols("PACK").Visible = False
                .Cols("IMAGE").Visible = False
                .Cols("QUALITYID").Visible = False
                .Cols("PER").Visible = False
                .Cols("DESCRIPTION").Visible = False
                .Cols("TRNASID").Visible = False
                ' CUT and RATE show three decimals, so 12.5 displays as 12.500.
                .Cols("CUT").Format = "0.000"
                .Cols("RATE").Format = "0.000"
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshDesignList")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "other functions"
    ''' <summary>
    ''' Refreshes ComboList to ComboList of AddLess Description's Cell.
    ''' </summary>
    ''' <returns>Description ComboList</returns>
    Private Function LoadAddLessDescriptionsToGrd() As String
        ' Builds the drop-down for the Add/Less Description column from the ALDescptn field,
        ' uppercased. For example, rows "Freight" and "Discount" give "FREIGHT|DISCOUNT|",
        ' trailing separator included. The fetched set is also kept in the form-level AddLessDSet.
        Dim ComboList As String = ""
        Dim Dt_Datatable As New DataTable
        Dim Dr_Datarow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            ' The previous set is emptied before the service result replaces it.
            AddLessDSet.Clear()
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            For Each Dt_Datatable In AddLessDSet.Tables()
                If Dt_Datatable.Rows.Count > 0 Then
                    For Each Dr_Datarow In Dt_Datatable.Rows
                        ComboList += Dr_Datarow("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else

                End If
            Next
            ' The list is assigned only after every row is read. If an exception occurs, the
            ' column keeps the empty list set above, and the partly built string is still
            ' returned.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ComboList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            Dt_Datatable.Dispose()
            Dr_Datarow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return ComboList
    End Function
#End Region
#Region "Other Load Functions"
    ''' <summary>
    ''' Fills the drop-down for only cell (0,1) of flx_Misc_Defalt, through that cell's own style.
    ''' Broker names are joined as stored, without changing their case.
    ''' </summary>
    Private Function LoadBrokerToGrd() As String
        Dim ds As New DataSet
        Dim ComboList As String = ""
        Dim Dt_Datatable As New DataTable
        Dim Dr_datarow As DataRow = Nothing
        ' The cell range is taken before Try, so a failure here goes to the caller.
        Dim BrokerCellRange As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(0, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers")
            BrokerCellRange.StyleNew.ComboList = ""
            ds = Services.GetBrokers(0, conn)
            For Each Dt_Datatable In ds.Tables()
                If Dt_Datatable.Rows.Count > 0 Then
                    For Each Dr_datarow In Dt_Datatable.Rows
                        ' Yields to the message loop for each row so the form stays responsive
                        ' during long lists.
                        Application.DoEvents()
                        ComboList += Dr_datarow("BrokerName") & "|"
                    Next
                Else

                End If
            Next
            BrokerCellRange.StyleNew.ComboList = ComboList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBrokerToGrd")
        Finally
            ds.Dispose()
            Dt_Datatable.Dispose()
            Dr_datarow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return ComboList
    End Function

    ''' <summary>
    ''' The service returns a semicolon-separated string, and its second field becomes the broker in
    ''' cell (0,1), uppercased. For example, "7;abc" writes "ABC". With fewer than two fields the
    ''' cell is left unchanged.
    ''' </summary>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
        Dim strBrokerDtls() As String
        ' The call and Split run before Try, so errors from the service reach the caller rather
        ' than the Catch below.
        strBrokerDtls = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(";"c)
        Try
            If strBrokerDtls.Length > 1 Then
                flx_Misc_Defalt.Item(0, 1) = strBrokerDtls(1).ToUpper
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the drop-down for cell (0,7) of flx_Misc. That is the last stop on the row 0 column
    ''' path in flx_Misc_AfterEdit.
    ''' </summary>
    Private Function LoadTransporterToGrd() As String
        Dim ds As New DataSet
        Dim ComboList As String = ""
        Dim Dt_Datatable As New DataTable
        Dim Dr_datarow As DataRow
        Dim TransportCellRange As C1.Win.C1FlexGrid.CellRange = flx_Misc.GetCellRange(0, 7)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Transporters")
            TransportCellRange.StyleNew.ComboList = ""

            ds = Services.GetTransporterMaster(conn)

            For Each Dt_Datatable In ds.Tables()
                If Dt_Datatable.Rows.Count > 0 Then
                    For Each Dr_datarow In Dt_Datatable.Rows
                        Application.DoEvents()
                        ' Transporter names are joined as stored, one "|" after each.
                        ComboList += Dr_datarow("TrnsName") & "|"
                    Next
                Else

                End If
            Next
            TransportCellRange.StyleNew.ComboList = ComboList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            ds.Dispose()
            Dt_Datatable.Dispose()
            Dr_datarow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return ComboList
    End Function

    ''' <summary>
    ''' Fills the drop-down for cell (1,1) of flx_Misc_Defalt, the cell below the broker cell.
    ''' </summary>
    Private Function LoadHasteToGrd() As String
        Dim ds As New DataSet
        Dim ComboList As String = ""
        Dim Dt_Datatable As New DataTable
        Dim Dr_datarow As DataRow
        Dim HasteCellRange As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(1, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Haste")
            HasteCellRange.StyleNew.ComboList = ""

            Me.Cursor = Cursors.WaitCursor
            ds = Services.GetHaste(conn)

            For Each Dt_Datatable In ds.Tables()
                If Dt_Datatable.Rows.Count > 0 Then
                    For Each Dr_datarow In Dt_Datatable.Rows
                        ' Haste descriptions are joined as stored, with a trailing "|" like the
                        ' other loaders.
                        ComboList += Dr_datarow("HasteDesc") & "|"
                    Next
                Else

                End If
            Next
            ' As with the other loaders, an exception before this line leaves the cell with the
            ' empty list set earlier.
            HasteCellRange.StyleNew.ComboList = ComboList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            ds.Dispose()
            Dt_Datatable.Dispose()
            Dr_datarow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return ComboList
    End Function
#End Region
#End Region
End Class
