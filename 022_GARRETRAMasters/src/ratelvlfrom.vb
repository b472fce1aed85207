' Lets the user keep a list of rate levels for each item in a grid and save them to the item_rlvl
' table. ShowMeNow must be called after the constructor: it sets up the grid columns, fills the
' item combo from ITEMMASTER and adds a starting row. Picking an item reloads that item's saved
' levels into the grid. Editing then moves the cursor across each row and adds new rows. Saving
' deletes every stored level for the item and inserts one row per grid line that has a screen
' name. All queries share the one MySqlConnection field, which stays open until CloseMe or
' FormClosed.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class ratelvlfrom
    ''' <summary>
    ''' Gives the connection string and runs the delete and the max-number lookups in SaveData and
    ''' btn_del_Click. It is disposed in CloseMe.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Holds the ITEMMASTER rows loaded by LoadItems, so GetItemID can search names without another
    ''' query.
    ''' </summary>
    Private DTBLE_ITEMS As New DataTable
    Private USER_ID As Integer
    ''' <summary>
    ''' Unit and rate of the item picked last. InsertRow uses them only when it builds the first row
    ''' of an empty grid, so before any pick that row gets "PCS" and 0.
    ''' </summary>
    Private ITEM_PER As String = "PCS"
    Private ITEM_RATE As Double = 0

    ''' <summary>
    ''' Shows the exception text in a warning box, with ErrGeneratedIN naming the routine that
    ''' caught it.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." + _
                        vbCrLf + "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    ''' <summary>
    ''' One connection is opened here and shared by every query for the life of the form. CloseMe,
    ''' or closing the form, closes it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Order matters here. InitlizeGrd sets the grdcol indexes that every grid access uses, and it
    ''' builds the level list from the database. If no items load, the form is disposed without ever
    ''' being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal userid As Integer)
        USER_ID = userid
        Me.Text = "Rate Levels"
        InitlizeGrd()
        If LoadItems() Then
            InsertRow()
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    Private grdcol As grdcols
    ''' <summary>
    ''' Column indexes into flx_levels, filled by InitlizeGrd. Column 0 is the fixed SrNo column.
    ''' </summary>
    Public Structure grdcols
        Dim srno, level, screen, per, rate, mrp As Integer
    End Structure
    Private Sub InitlizeGrd()
        Try
            With grdcol
                .srno = 0
                .level = 1
                .screen = 2
                .per = 3
                .rate = 4
                .mrp = 5
            End With
            With flx_levels
                ' One fixed header row and one fixed column. Data rows start at index 1, which is
                ' why every loop over rows starts at 1.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 6 : .Cols.Fixed = 1
                .Item(0, grdcol.srno) = "SrNo"
                .Item(0, grdcol.level) = "Level"
                .Item(0, grdcol.screen) = "Screen Name"
                .Item(0, grdcol.per) = "PER"
                .Item(0, grdcol.rate) = "Rate"
                .Item(0, grdcol.mrp) = "MRP"
                .Cols(grdcol.srno).Width = 45
                .Cols(grdcol.level).Width = 100
                .Cols(grdcol.screen).Width = 100
                .Cols(grdcol.per).Width = 60
                .Cols(grdcol.rate).Width = 90
                .Cols(grdcol.mrp).Width = 90
                ' The screen column takes whatever width is left. With the widths set above, the
                ' visible other columns add up to 45+100+60+90+90 = 385. A 600-pixel grid
                ' therefore gets a screen column of 600-385-20 = 195.
                Dim Twidth As Integer = 0
                For ct As Integer = 0 To .Cols.Count - 1
                    If .Cols(ct).Visible Then
                        If ct <> grdcol.screen Then Twidth += .Cols(ct).Width
                    End If
                Next
                .Cols(grdcol.screen).Width = .Width - Twidth - 20

                .Cols(grdcol.rate).DataType = GetType(Double)
                .Cols(grdcol.rate).Format = "0.00"
                .Cols(grdcol.mrp).DataType = GetType(Double)
                .Cols(grdcol.mrp).Format = "0.00"
                ' The level drop-down is built from every distinct level already stored in
                ' item_rlvl. Levels never saved before do not appear in the list.
                .Cols(grdcol.level).ComboList = GenerateLevels()
                .Cols(grdcol.per).ComboList = "PCS|QTY|KG|MTRS"
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InitlizeGrd")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a pipe-separated list of distinct RLEVEL values in upper case. Stored "a" and "b"
    ''' first give "A|B|", and the final step turns that into "|A|B". Because of the leading pipe,
    ''' the first element after Split is empty, which GetNextLevel allows for. If no rows exist, the
    ''' result is "".
    ''' </summary>
    Private Function GenerateLevels() As String
        Dim CB As String = ""
        Dim SQL As String = "SELECT DISTINCT RLEVEL FROM item_rlvl ORDER BY RLEVEL;"
        Dim DT As New DataTable
        Try
            Using MSDA As New MySqlDataAdapter(SQL, CONN)
                MSDA.Fill(DT)
            End Using
            If DT.Rows.Count > 0 Then
                For Each DR As DataRow In DT.Rows
                    CB += DR("RLEVEL").ToString.ToUpper + "|"
                Next
            End If
            ' Mid drops the trailing pipe and a leading pipe is added. The test skips this when no
            ' levels were found.
            If CB.Contains("|") Then CB = "|" & Mid(CB, 1, CB.Length - 1)
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateLevels")
        Finally
            DT.Dispose()
        End Try
        Return CB
    End Function

    Private Sub ingredientform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 without Ctrl closes the form and Ctrl+S saves, by clicking the matching buttons.
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_close.PerformClick()
        If e.Control = True And e.KeyCode = Keys.S Then btn_Save.PerformClick()
    End Sub

    Private Sub ingredientform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ratelvlfrom_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ConnectionState.Closed is 0, so this closes the connection in any state other than
        ' Closed.
        If CONN.State Then CONN.Close()
    End Sub

    ''' <summary>
    ''' Replaces all grid rows with the levels stored for the given item id. It returns True only if
    ''' at least one row was read, and False when there are none or the query fails. The grid is cut
    ''' back to its header first, so stale rows from the previous item never stay.
    ''' </summary>
    Private Function LoadRateLevels(ByVal parentid As Integer) As Boolean
        Dim ITEM_FOUND As Boolean = False
        Dim ct As Integer = 0
        Dim DT As New DataTable
        Dim SQL As String = "SELECT * FROM ITEM_RLVL WHERE ITEMCODE=" & parentid & ";"
        Try
            Using MSDA As New MySqlDataAdapter(SQL, CONN)
                MSDA.Fill(DT)
            End Using
            With flx_levels
                .Rows.Count = 1
                ' Redraw is off while the rows are filled and turned back on afterwards. If an
                ' exception happens in the loop, the Catch does not turn it back on.
                .Redraw = False
                .Rows.Count = DT.Rows.Count + 1
                For Each DR As DataRow In DT.Rows
                    ct += 1
                    ' Serial numbers are zero-padded to three digits, so row 7 shows "007".
                    .Item(ct, grdcol.srno) = ct.ToString("000")
                    .Item(ct, grdcol.level) = DR("RLEVEL")
                    .Item(ct, grdcol.screen) = DR("SCREEN")
                    .Item(ct, grdcol.per) = DR("PER")
                    .Item(ct, grdcol.rate) = DR("RATE")
                    .Item(ct, grdcol.mrp) = DR("MRP")
                    ITEM_FOUND = True
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            ITEM_FOUND = False
            Exceptions(ex.Message, "LoadRateLevels")
        Finally
            DT.Dispose()
        End Try
        Return ITEM_FOUND
    End Function

    ''' <summary>
    ''' Disposes the cached table, the services object and the form itself. The connection is closed
    ''' in Finally, so it is closed even if a dispose throws, and that exception is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_ITEMS.Dispose()
            Services.Dispose()
            Me.Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State Then CONN.Close()
        End Try
    End Sub
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        CloseMe()
    End Sub

    Private Sub cmb_items_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_items.KeyDown
        If e.KeyCode = Keys.Enter Then flx_levels.Focus()
    End Sub

    ''' <summary>
    ''' The item id is kept in cmb_items.Tag, and 0 means no valid pick. Validating and SaveData
    ''' read it from there. After the levels load, InsertRow runs. If none were stored, the grid has
    ''' only its header, so InsertRow builds a first row filled from the item. If rows exist, it
    ''' checks them and adds a blank row only if they all pass.
    ''' </summary>
    Private Sub cmb_items_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_items.SelectedIndexChanged
        If cmb_items.SelectedIndex < 0 Then
            cmb_items.Tag = 0
        Else
            Dim it As ItemData5 = CType(cmb_items.Items(cmb_items.SelectedIndex), ItemData5)
            cmb_items.Tag = it.ItemDataID
            ITEM_PER = it.ItemDataDesc
            ITEM_RATE = it.ItemDataRate
            txt_code.Text = it.ItemCode
            If LoadRateLevels(CInt(cmb_items.Tag)) = False Then
            Else
            End If
            InsertRow()
        End If
    End Sub

#Region "ITEMS LOADER"

    ''' <summary>
    ''' Reset clears both rows and columns, so the table takes the schema of whatever this query
    ''' returns. It returns False when the query fails or ITEMMASTER is empty, and ShowMeNow then
    ''' closes the form.
    ''' </summary>
    Private Function LoadItems() As Boolean
        Dim ITEMS_LOADED As Boolean = False
        Dim SQL As String = "SELECT * FROM ITEMMASTER ORDER BY ITEMNAME;"
        Try
            Me.Cursor = Cursors.WaitCursor
            DTBLE_ITEMS.Reset()
            Using MSDA As New MySqlDataAdapter(SQL, CONN)
                MSDA.Fill(DTBLE_ITEMS)
            End Using
            With cmb_items
                .BeginUpdate()
                .Items.Clear()
                If DTBLE_ITEMS.Rows.Count > 0 Then
                    For Each DR As DataRow In DTBLE_ITEMS.Rows
                        .Items.Add(New ItemData5(DR("TRNASID"), DR("ITEMNAME"), DR("PER"), DR("ITEMSALERATE"), DR("ITCODE")))
                    Next
                    ITEMS_LOADED = True
                Else
                    ITEMS_LOADED = False
                End If
                .EndUpdate()
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As Exception
            ITEMS_LOADED = False
            Exceptions(ex.Message, "LoadItems")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return ITEMS_LOADED
    End Function
    ''' <summary>
    ''' Sets an error text on the combo, or clears it when valid. The checks run in this order: the
    ''' text is not blank, the text exactly matches a listed item, and a non-zero id is in Tag.
    ''' SaveData calls this directly with Nothing arguments and reads back the error text, so the
    ''' arguments must stay unused.
    ''' </summary>
    Private Sub cmb_items_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_items.Validating
        If cmb_items.Text.Trim.Length = 0 Then
            errpr.SetError(cmb_items, "Parent Item can not be blank.")
        ElseIf cmb_items.FindStringExact(cmb_items.Text) < 0 Then
            errpr.SetError(cmb_items, "Parent Item does not exist." & vbCrLf & "Select only from the listed Item.")
        ElseIf Val(cmb_items.Tag) = 0 Then
            errpr.SetError(cmb_items, "Parent Item Key not valid.")
        Else
            errpr.SetError(cmb_items, "")
        End If
    End Sub

#End Region


#Region "InsertRow"
    ''' <summary>
    ''' Two paths. On an empty grid, it adds a first row filled with the item name, its unit and
    ''' rate, and MRP 0. Otherwise it checks every existing row for a level, a screen name and a
    ''' rate above 0. It stops at the first row that fails, shows a message and moves to the failing
    ''' column. Only when all rows pass does it add a row that copies PER from the row above.
    ''' </summary>
    Private Sub InsertRow()
        Dim rw As Integer = 0
        Dim validRow As Boolean = False
        Dim level As String = ""
        Try
            With flx_levels
                If .Rows.Count = 1 Then
                    rw = .Rows.Add.Index
                    .Item(rw, grdcol.srno) = rw.ToString("000")
                    .Item(rw, grdcol.screen) = cmb_items.Text
                    .Item(rw, grdcol.per) = ITEM_PER
                    .Item(rw, grdcol.rate) = ITEM_RATE
                    .Item(rw, grdcol.mrp) = 0
                    ' The level is filled in ahead of time when a next level can be found, and the
                    ' cursor then starts on the screen column. Otherwise the level is left blank
                    ' and the cursor goes to the level column for the user to choose.
                    level = GetNextLevel(rw)
                    If level.Trim.Length = 0 Then
                        .Item(rw, grdcol.level) = ""
                        .Col = grdcol.level
                    Else
                        .Item(rw, grdcol.level) = level
                        .Col = grdcol.screen
                    End If
                    .Row = rw
                    .Focus()
                Else
                    For ct As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(ct, grdcol.level).Trim.Length = 0 Then
                            MessageBox.Show("Could not create new row. Rate Level not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.level
                            .Focus()
                            validRow = False
                            Exit For
                        ElseIf .GetDataDisplay(ct, grdcol.screen).Trim.Length = 0 Then
                            MessageBox.Show("Could not create new row. Screen Name not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.screen
                            .Focus()
                            validRow = False
                            Exit For
                        ElseIf Val(.GetDataDisplay(ct, grdcol.rate)) <= 0 Then
                            MessageBox.Show("Could not create new row. Rate not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.rate
                            .Focus()
                            validRow = False
                            Exit For
                        Else
                            validRow = True
                        End If
                    Next
                    ' validRow can be True here only if the loop ended without an Exit For,
                    ' meaning every existing row passed.
                    If validRow Then
                        rw = .Rows.Add.Index
                        .Item(rw, grdcol.srno) = rw.ToString("000")
                        .Item(rw, grdcol.per) = .GetDataDisplay(rw - 1, grdcol.per)
                        level = GetNextLevel(rw)
                        If level.Trim.Length = 0 Then
                            .Item(rw, grdcol.level) = ""
                            .Col = grdcol.level
                        Else
                            .Item(rw, grdcol.level) = level
                            .Col = grdcol.screen
                        End If
                        .Row = rw
                        .Focus()
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InsertRow")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the level that follows the previous row's level in the drop-down list. With the list
    ''' "|A|B|C" and "b" above, the match is at index 2 and the result is "C". With "C" above, which
    ''' is last, or a level not in the list, it returns "". For row 1, or when the previous level is
    ''' blank, it returns the first non-empty entry, which here is "A".
    ''' </summary>
    Private Function GetNextLevel(ByVal mrow As Integer) As String
        Dim nextlevel As String = ""
        Dim complist() As String
        Dim previouslevel As String = ""
        Try
            If mrow > 1 Then previouslevel = flx_levels.GetDataDisplay(mrow - 1, grdcol.level)
            complist = flx_levels.Cols(grdcol.level).ComboList.Split("|")
            If previouslevel.Trim.Length = 0 Then
                ' Split of an empty list gives one empty element. Both tests then fail and no
                ' level is picked. When the list starts with a pipe, element 0 is empty and
                ' element 1 is used instead.
                If complist.Length > 1 OrElse complist(0).Trim.Length > 0 Then nextlevel = If(complist(0).Trim.Length = 0, complist(1), complist(0))
            Else
                For ct As Integer = 0 To complist.Length - 1
                    If complist(ct).ToUpper = previouslevel.ToUpper Then
                        If ct + 1 <= complist.Length - 1 Then nextlevel = complist(ct + 1)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            nextlevel = ""
            Exceptions(ex.Message, "GetNextLevel")
        End Try
        Return nextlevel
    End Function

#End Region

#Region "RemoveRow"
    ''' <summary>
    ''' Asks first, with No as the default button, then removes every selected grid row. Nothing is
    ''' deleted in the database until the next save.
    ''' </summary>
    Private Sub RemoveRow()
        Try
            If MessageBox.Show("Are you sure you want to remove selected row(s).", _
                My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                With flx_levels
                    For Each RW As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        .Rows.Remove(RW)
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveRow")
        End Try
    End Sub
#End Region

#Region "GETITEMID"
    ''' <summary>
    ''' Finds the first row of the cached item table whose ITEMNAME matches exactly and returns its
    ''' TRNASID. It returns 0 and shows a message when there is no match. Single quotes are doubled
    ''' so that names such as O'Neil stay valid inside the DataTable.Select expression.
    ''' </summary>
    Private Function GetItemID(ByVal itemname As String) As Integer
        Dim itemid As Integer = 0
        Dim DRW() As DataRow = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            DRW = DTBLE_ITEMS.Select("ITEMNAME='" & itemname.Replace("'", "''") & "'")
            If DRW.Length = 0 Then
                MessageBox.Show("Referred Item, " & itemname & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                itemid = Val(DRW(0)("TRNASID"))
            End If
        Catch ex As Exception
            itemid = 0
            Exceptions(ex.Message, "GetItemID")
        Finally
            DRW = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return itemid
    End Function

#End Region

#Region "FLX_INCRED_EVENTS"
    ''' <summary>
    ''' After an edit, the cursor moves one column to the right. It does not move off the screen
    ''' column while that cell is blank, or off the rate column while the rate is 0 or less.
    ''' Finishing the MRP cell calls InsertRow, so entering data straight through a row leads on
    ''' into a new row.
    ''' </summary>
    Private Sub flx_incred_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_levels.AfterEdit
        Dim itemstarttag As Integer = 0
        Try
            Select Case e.Col
                Case grdcol.level
                    flx_levels.Col = e.Col + 1
                Case grdcol.screen
                    If flx_levels.GetDataDisplay(e.Row, e.Col).Trim.Length = 0 Then
                        MessageBox.Show("Invalid Screen Name reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        flx_levels.Col = e.Col + 1
                    End If
                Case grdcol.per
                    flx_levels.Col = e.Col + 1

                Case grdcol.mrp
                    InsertRow()
                Case grdcol.rate
                    If Val(flx_levels.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                        MessageBox.Show("Invalid Rate reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        flx_levels.Col = e.Col + 1
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "AF")
        Finally
        End Try
    End Sub
    Private Sub flx_incred_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_levels.KeyDown
        ' Insert adds a row and Shift+Delete removes the selected rows, both only when Ctrl is not
        ' held.
        If e.Control = False And e.KeyCode = Keys.Insert Then InsertRow()
        If e.Control = False And e.Shift = True And e.KeyCode = Keys.Delete Then RemoveRow()
    End Sub

#End Region

#Region "SAVE AND DELETE RATE LEVELS"

    ''' <summary>
    ''' After a save, choosing Yes clears the grid back to its header and blanks the item so another
    ''' item can be entered. Choosing No closes the form.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If SaveData() Then
            If MessageBox.Show("Rate Levels have been saved successfully." & vbCrLf & "Do you have more entries?", My.Application.Info.Title, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                flx_levels.Rows.Count = 1
                cmb_items.Text = ""
                cmb_items.Focus()

            Else
                CloseMe()
            End If
        End If
    End Sub

#Region "SAVE DATA"
    ''' <summary>
    ''' Saving replaces the stored data. First the item must pass validation. Then every ITEM_RLVL
    ''' row for the item id in Tag is deleted, and each grid row with a non-blank screen name is
    ''' inserted through the Insert_item_rlvl stored procedure. An early Exit Function returns
    ''' False, because SAVED is never assigned on that path.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim SAVED As Boolean = False
        Dim NEW_TRANSID As Integer = 0

        Try
            cmb_items_Validating(Nothing, Nothing)
            If errpr.GetError(cmb_items) <> "" Then
                MessageBox.Show("Referred Item not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmb_items.Focus()
                Exit Function
            End If
            ' ExecuteQuery is given the shared connection. If it reports failure, nothing is
            ' inserted.
            If Services.ExecuteQuery("DELETE FROM ITEM_RLVL WHERE ITEMCODE=" & Val(cmb_items.Tag) & ";", True, CONN) = False Then Exit Function
            Using CMD As New MySqlCommand("Insert_item_rlvl", CONN)
                CMD.CommandType = CommandType.StoredProcedure
                ' The command timeout reuses the connection's timeout value, in seconds.
                CMD.CommandTimeout = CONN.ConnectionTimeout
                With flx_levels
                    For rw As Integer = 1 To .Rows.Count - 1
                        ' Rows with a blank screen name are skipped, so a trailing blank row added
                        ' by InsertRow is not saved.
                        If .GetDataDisplay(rw, grdcol.screen).Trim.Length > 0 Then
                            CMD.Parameters.AddWithValue("pTRNASID", Services.GetMaxNo("item_rlvl", "TRNASID", "", CONN))
                            CMD.Parameters.AddWithValue("pITEMCODE", Val(cmb_items.Tag))
                            ' The screen name is trimmed, upper-cased and cut to its first 40
                            ' characters. The level is also trimmed and upper-cased, which matches
                            ' the upper-case list GenerateLevels builds.
                            CMD.Parameters.AddWithValue("pSCREEN", Mid(.GetDataDisplay(rw, grdcol.screen).Trim.ToUpper, 1, 40))
                            CMD.Parameters.AddWithValue("pPER", .GetDataDisplay(rw, grdcol.per))
                            CMD.Parameters.AddWithValue("pRATE", Val(.GetDataDisplay(rw, grdcol.rate)))
                            CMD.Parameters.AddWithValue("pMRP", Val(.GetDataDisplay(rw, grdcol.mrp)))
                            CMD.Parameters.AddWithValue("pRLEVEL", .GetDataDisplay(rw, grdcol.level).Trim.ToUpper)

                            CMD.ExecuteNonQuery()
                            ' The same command object is reused for every row, so its parameters
                            ' are cleared before the next row adds them again.
                            CMD.Parameters.Clear()
                        End If
                    Next
                End With
                SAVED = True
            End Using

        Catch ex As Exception
            SAVED = False
            Exceptions(ex.Message, "SaveData")
        End Try
        Return SAVED
    End Function
#End Region

    Private Sub btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Enter, btn_close.Enter
        ' Save and Close show red text while they have focus, and Leave sets them back to black.
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_Save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Leave, btn_close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

#End Region

    Private Sub btn_del_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If MessageBox.Show("Are you sure you want to delete the ingredients of " & cmb_items.Text & "?", _
                            My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ' Deletes from item_sub by the item id in Tag, then closes the form once the
                ' delete reports success.
                If Services.ExecuteQuery("DELETE FROM item_sub WHERE PARENT_ITM_ID=" & Val(cmb_items.Tag) & ";", True, CONN) Then
                    MessageBox.Show("Ingredients have been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CloseMe()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "DEL")
        End Try
    End Sub

    Private Sub flx_levels_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_levels.BeforeEdit

    End Sub
End Class
