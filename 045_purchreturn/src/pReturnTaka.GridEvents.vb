' Event handlers for three C1FlexGrid editors on the return form (the entry grid, the add/less
' grid and the miscellaneous grids), plus loaders that refill their lookup lists. Entry-grid
' handlers put the cursor on the first input column of an empty row and show the cell being edited
' in red bold until editing ends. Add/less handlers lock cells that are shaded or whose row has no
' TransID, check the description and rate, recompute the net amount through CalculateNETAmount,
' and then move to the next editable column or append a row. Miscellaneous-grid handlers follow a
' fixed column path and check the LR date. RefreshAllData picks which loaders to run from an
' EumRefresh value.
Imports System
Imports System.Data
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports C1.Win.C1FlexGrid
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports GARRETRA.Studio.Impex.clsUserRights
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both fonts are created once and reused by every StartEdit and LeaveEdit call, so no new Font
    ''' objects are made per edit.
    ''' </summary>
    Private ReadOnly _entryRegularFont As New Font("Tahoma", 8, FontStyle.Regular)
    Private ReadOnly _entryBoldFont As New Font("Tahoma", 8, FontStyle.Bold)

    ' Grd AddLess

#Region "Grd Flexgrid Events"
    ''' <summary>
    ''' The cursor moves only when the current row has no item code; Val turns blank or non-numeric
    ''' text into 0. The first input column is chosen in order: LOTNO if present and visible, then
    ''' PUR_VOUCHER if present, then desc1.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                If SearchColumns("LOTNO") Then
                    ' A LOTNO column that exists but is hidden falls through to the PUR_VOUCHER
                    ' check, so the cursor never lands on a hidden column.
                    If CBool(flx_Entry.Cols("lotno").Visible) = True Then
                        flx_Entry.Col = flx_Entry.Cols("LOTNO").Index
                    ElseIf SearchColumns("PUR_VOUCHER") Then
                        flx_Entry.Col = flx_Entry.Cols("PUR_VOUCHER").Index
                    Else
                        flx_Entry.Col = flx_Entry.Cols("desc1").Index
                    End If
                ElseIf SearchColumns("PUR_VOUCHER") Then
                    flx_Entry.Col = flx_Entry.Cols("PUR_VOUCHER").Index
                Else
                    flx_Entry.Col = flx_Entry.Cols("desc1").Index
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message + vbCrLf + "Field PUR_VOUCHER not found in the collection.", "fE # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' This undoes the red bold style from StartEdit and applies the regular Tahoma font in black
    ''' to the edited cell.
    ''' </summary>
    Private Sub flx_Entry_LeaveEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim BlackFont As CellStyle = flx_Entry.Styles.Add("Black")
        Dim myBoldFont As Font = _entryRegularFont
        BlackFont.ForeColor = Black
        BlackFont.Font = myBoldFont
        flx_Entry.SetCellStyle(e.Row, e.Col, BlackFont)
    End Sub

    ''' <summary>
    ''' This pairs with LeaveEdit: while a cell is being edited it shows in red bold.
    ''' </summary>
    Private Sub flx_Entry_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim RedFont As CellStyle
        Dim myBoldFont As Font = _entryBoldFont
        RedFont = flx_Entry.Styles.Add("Red")
        RedFont.ForeColor = Red
        RedFont.Font = myBoldFont
        flx_Entry.SetCellStyle(e.Row, e.Col, RedFont)
    End Sub

    ''' <summary>
    ''' The entry grid calls SetContextMenu with True; the add/less grid calls it with False (see
    ''' its MouseDown and Apps-key handling).
    ''' </summary>
    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(True)
        End If
    End Sub
#End Region
#Region "AddLess"
    ''' <summary>
    ''' Header-only grids and row 0 are skipped. Description is always editable. Other columns are
    ''' locked when the cell shows the shaded _bckColor, or when the row's TransID is empty or 0, so
    ''' nothing else can be typed until a row has an ID.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            With Me.flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                Dim CR As CellRange = .GetCellRange(e.Row, e.Col)
                If e.Col <> flxALCols.Description Then
                    If CR.StyleDisplay.BackColor = _bckColor Then
                        e.Cancel = True
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                        e.Cancel = True
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                        e.Cancel = True
                    ' Behavior is compared in upper case, so "tds" and "TDS" both match. On such
                    ' rows only PostInAC is locked; the other cells stay editable.
                    ElseIf .Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                        If e.Col = flxALCols.PostInAC Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    Else
                        e.Cancel = False
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # BE")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The cursor goes to Description only when there is at least one data row below the header.
    ''' </summary>
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            With flx_AddLess
                If .Rows.Count > 1 Then
                    .Col = flxALCols.Description
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' Enter handling covers only PostInAC, OutPut, OnAmount and shaded columns; Enter in other
    ''' columns is not handled here. Escape in an empty Description cell sends focus to column 1 of
    ''' flx_Misc_Defalt.
    ''' </summary>
    Private Sub flx_AddLess_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            With Me.flx_AddLess
                Select Case e.KeyCode
                    Case Windows.Forms.Keys.Insert And Not e.Shift : InsertNewRowAtLast(Me.flx_AddLess)
                    Case Windows.Forms.Keys.Enter
                        With Me.flx_AddLess
                            If .Col = flxALCols.PostInAC Then
                                .Col += 1
                            ElseIf .Col = flxALCols.OutPut Then
                                .Col += 1
                            ElseIf .Col = flxALCols.OnAmount Then
                                .Col += 1
                            ' Shaded (read-only) columns are stepped past. From the last column,
                            ' the cursor wraps to column 1 of the next row, and a new row is added
                            ' when already on the last row.
                            ElseIf .Cols(.Col).StyleDisplay.BackColor = _bckColor Then
                                If .Col + 1 <= .Cols.Count - 1 Then
                                    .Col += 1
                                Else
                                    If .Row < .Rows.Count - 1 Then
                                        .Row += 1 : .Col = 1
                                    Else
                                        .Rows.Add() : .Row = .Rows.Count - 1 : .Col = 1
                                    End If
                                End If
                            End If
                        End With
                    Case Windows.Forms.Keys.Escape
                        If .Col = flxALCols.Description Then
                            ' Escape leaves the grid only from an empty Description cell; a filled
                            ' row keeps focus.
                            If .Item(.Row, flxALCols.Description) = "" Then
                                Me.flx_Misc_Defalt.Focus() : flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Windows.Forms.Keys.Apps : SetContextMenu(False)
                    Case Windows.Forms.Keys.Delete And e.Shift : RemoveSelectedRows(Me.flx_AddLess)
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # KDn")
        Finally
        End Try
    End Sub
    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(False)
        End If
    End Sub
    ''' <summary>
    ''' After a Description, PostInAC, RateAmount or OnAmount edit, CalculateNETAmount is rerun.
    ''' When it returns False, the cursor goes back to Description and the handler exits. A valid
    ''' Description edit jumps two columns and skips the FindNextEditableCol step below.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim i As Integer
        Try
            With Me.flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(True)
                ElseIf e.Col = flxALCols.Description Then
                    If .Item(e.Row, e.Col) <> "" And Not IsNothing(.Item(e.Row, e.Col)) Then
                        ' A non-empty description is passed with its row to
                        ' SearchAddLessDescription, so that the row is resolved before the net
                        ' amount is recalculated.
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If CalculateNETAmount(True) = False Then .Col = flxALCols.Description : Exit Sub
                        .Col += 2 : Exit Sub
                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description : Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' Zero and negative values are both rejected; for example, 0 or -5 shows the
                    ' message and keeps the cursor on the cell.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col : Exit Sub
                    ElseIf .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        ' On a Percentage row, 150 is reset to 0 and rejected, while exactly 100
                        ' is accepted and goes on to the net recalculation.
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col : Exit Sub
                        Else
                            If CalculateNETAmount(True) = False Then .Col = flxALCols.Description : Exit Sub
                        End If
                    Else
                        If CalculateNETAmount(True) = False Then .Col = flxALCols.Description : Exit Sub
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If CalculateNETAmount(True) = False Then .Col = flxALCols.Description : Exit Sub
                End If
                ' The result from FindNextEditableCol is read as follows: -2 appends a row, -1
                ' moves to the next row (or appends one on the last row), and any other value is
                ' the column to move to.
                i = FindNextEditableCol(Me.flx_AddLess, e.Row, e.Col)
                Select Case i
                    Case -2 : InsertNewRowAtLast(flx_AddLess)
                    Case -1
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRowAtLast(flx_AddLess)
                        Else
                            .Row = e.Row + 1
                        End If
                    Case Else : .Col = i
                End Select
                i = Nothing
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # AE")
        Finally
            ' Finally also runs after an Exit Sub inside Try, so serial numbers are renumbered on
            ' every path out of this handler, including the early exits.
            SetGrdSrNos(Me.flx_AddLess)
        End Try
    End Sub
#End Region
#Region "Miscellaneous Flexgrid"
    ''' <summary>
    ''' Columns are visited in the order 1, 3, 5, 7. After column 7, the cursor moves to column 1 of
    ''' the next row, or focus goes to Save on the last row.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            With Me.flx_Misc
                Select Case e.Col
                    Case 1 : .Col = 3
                    Case 3
                        If e.Row = 0 Then
                            ' Only row 0 column 3 is checked as the LR date. It must fall between
                            ' the bill date in txtmsk_Date and MCalendar.MaxDate; otherwise it is
                            ' reset to the bill date. Text that does not parse as a date throws
                            ' and is reported through Exceptions.
                            If Date.Parse(.Item(e.Row, e.Col).ToString) < Date.Parse(txtmsk_Date.Text) Or Date.Parse(.Item(e.Row, e.Col).ToString) > MCalendar.MaxDate Then
                                MsgBox("Invalid LR Date." + vbCrLf + "Check the Bill date or Ending date of this Accounting Period.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Item(e.Row, e.Col) = txtmsk_Date.Text : .Col = 5
                            Else
                                .Col = 5
                            End If
                        Else
                            .Col = 5
                        End If
                    Case 5 : .Col = 7
                    Case 7
                        If e.Row < .Rows.Count - 1 Then
                            .Row = e.Row + 1 : .Col = 1
                        Else
                            btn_Save.Focus()
                        End If
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # AE")
        End Try
    End Sub

    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            With Me.flx_Misc
                ' The column's display back color decides editability: columns shown in _bckColor
                ' cannot be edited.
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

    Private Sub flx_Misc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Delete clears the current cell to an empty string, except the LR date at row 0
            ' column 3, which is kept. Escape moves focus to Save.
            If e.KeyCode = Windows.Forms.Keys.Delete Then
                With flx_Misc
                    If .Row = 0 And .Col = 3 Then    'LR Date Variation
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
            ' The wait cursor is restored here, so it also resets when clearing the cell throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Refreshing"
    ''' <summary>
    ''' Reloads data in grid from database or master data
    ''' </summary>
    ''' <param name="Refreshing">Sub enumeration to which data is to be refreshed</param>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        ' The loaders catch most of their own errors, so True mainly means the dispatch finished.
        ' A value that matches no case loads nothing and still returns True.
        RefreshAllData = False
        Try
            Select Case Refreshing
                ' All runs all five loaders; each other value runs exactly one.
                Case EumRefresh.All
                    RefreshItemList()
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
                Case EumRefresh.ItemList
                    RefreshItemList()
                Case EumRefresh.EntryType
                    LoadAddLessDescriptionsToGrd()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Fetches the item master for the company and bill date and binds it to flx_ItemList. Five
    ''' named columns get widths, and Stock and SaleRate get a three-decimal format; every other
    ''' column is hidden. Column names are matched in upper case.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Item List")
            dt = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, False, conn, False, "", "", "").Tables(0)
            ' The visible widths add up to 680 (100+200+80+200+100), which fits inside the
            ' 700-wide panel.
            pnl_ItemList.Width = 700
            With flx_ItemList
                .DataSource = dt
                For ic As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(ic).Name.ToUpper
                        Case "Code".ToUpper : .Cols("Code").Width = 100
                        Case "ItemName".ToUpper : .Cols("ItemName").Width = 200
                        Case "SaleRate".ToUpper : .Cols("SaleRate").Width = 80 : .Cols("SaleRate").Format = "0.000"
                        Case "Description".ToUpper : .Cols("Description").Width = 200
                        Case "Stock".ToUpper : .Cols("Stock").Width = 100 : .Cols("Stock").Format = "0.000"
                        Case Else : .Cols(ic).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads available add/less descriptions in Add/Less grid
    ''' </summary>
    Private Function LoadAddLessDescriptionsToGrd() As String
        ' Builds a pipe-delimited combo list from ALDescptn across every table, upper-cased. For
        ' example, rows "freight" and "discount" give "FREIGHT|DISCOUNT|". The same string is
        ' returned to the caller.
        Dim ComboS As String = ""
        Dim DTable As New DataTable
        Dim ro As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")
            ' The combo list is cleared before loading, so a failed load leaves no choices rather
            ' than stale ones.
            Me.flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            AddLessDSet.Clear()
            ' AddLessDSet is cleared and then replaced by the service result, so the form-level
            ' set always reflects the latest load.
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            For Each DTable In AddLessDSet.Tables
                If DTable.Rows.Count > 0 Then
                    For Each ro In DTable.Rows
                        ComboS = ComboS & ro.Item("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else

                End If
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = ComboS
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            DTable.Dispose() : ro = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        LoadAddLessDescriptionsToGrd = ComboS
    End Function
    ''' <summary>
    ''' Loads all brokers into combobox in broker column for each line in grid
    ''' </summary>
    Private Function LoadBrokerToGrd() As String
        Dim DSet As New DataSet
        Dim ComboS As String = ""
        Dim DTable As New DataTable
        Dim ro As DataRow = Nothing
        ' The broker list is attached only to cell (0,1) of flx_Misc_Defalt through its own cell
        ' style, not to a whole column. Broker names keep their original case, unlike add/less
        ' descriptions.
        Dim CR As CellRange = Me.flx_Misc_Defalt.GetCellRange(0, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers")
            CR.StyleNew.ComboList = ""
            DSet = Services.GetBrokers(0, conn)
            For Each DTable In DSet.Tables
                If DTable.Rows.Count > 0 Then
                    For Each ro In DTable.Rows
                        ' DoEvents is called per broker row so the form keeps repainting while a
                        ' long list is built.
                        Application.DoEvents()
                        ComboS = ComboS & ro.Item("BrokerName") & "|"
                    Next
                Else
                End If
            Next
            CR.StyleNew.ComboList = ComboS
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBrokerToGrd")
        Finally
            DSet.Dispose() : DTable.Dispose() : ro = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        LoadBrokerToGrd = ComboS
    End Function
    ''' <summary>
    ''' Load account represented broker
    ''' </summary>
    ''' <param name="AccTransID">Transaction ID of selected account</param>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
        ' The service returns fields separated by semicolons, and the second field is written
        ' upper-cased into the broker cell. For example, "x;abc" gives "ABC". A result without a
        ' semicolon leaves the cell unchanged. This call sits before the Try, so its exceptions
        ' reach the caller.
        Dim s() As String = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(";")
        Try
            If s.Length > 1 Then
                With flx_Misc_Defalt
                    .Item(0, 1) = s(1).ToUpper
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        End Try
    End Sub
#End Region


End Class
