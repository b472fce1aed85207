' Edits the list of ingredients (ITEM_SUB rows) that belong to a parent item, using a combo of
' every itemmaster row and a C1FlexGrid of the parent's child rows. The constructor opens one
' MySQL connection that every query reuses until CloseMe closes it, so ShowMeNow must be called
' after construction. ShowMeNow lays out the grid, caches itemmaster in DTBLE_ITEMS and fills the
' combo, then shows the form or disposes it when no items load. Choosing a parent loads its rows,
' adds a blank row and limits the ingredient dropdown to the other items; cell edits resolve names
' to ids through the cached table. Saving deletes the parent's rows and inserts the grid rows
' again, while the delete button only removes them.
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Public Class ingredientform

    ''' <summary>
    ''' Every Catch block in the form calls this, so errors appear as a dialog that shows the tag
    ''' passed as ErrGeneratedIN and the exception message, and the error does not propagate to the
    ''' caller.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine &
                        "Please contact the Software Vendor to inform about this exception." &
                        vbNewLine & "Sorry for the inconvenience." & vbNewLine & vbNewLine & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & ErrMsg,
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' The connection opened here stays open for the form's whole life and is closed only in
    ''' CloseMe; Services, built from the database name, supplies the connection string and later
    ''' runs the delete and max-number queries on the same CONN.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        DTBLE_ITEMS = New DataTable
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Order matters here: InitlizeGrd sets the grdcol indexes that InsertRow relies on, and
    ''' LoadItems must succeed before the form is shown. When it returns False, because there are no
    ''' items or it failed, CloseMe disposes the form without ever showing it.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal coid As Integer, userid As Integer, Optional ByVal itemid As Integer = 0)
        COMPANY_ID = coid
        USER_ID = userid
        If itemid = 0 Then
            Me.Text = "Ingredients"
        Else
            Me.Text = "Ingredients"
        End If
        InitlizeGrd()
        ' The delete button stays hidden until a parent with at least one saved ingredient is
        ' selected; cmb_items_SelectedIndexChanged sets it from the result of LoadIngredients.
        btn_del.Visible = False
        If LoadItems() Then
            InsertRow()
            Me.Show(parent)
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Services, CONN and DTBLE_ITEMS are created in the constructor and disposed in CloseMe.
    ''' DTBLE_ITEMS holds the whole itemmaster table, so LoadIngredientsLister and GetItemID read
    ''' names and ids from memory and do not query the database.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    Dim CONN As MySqlConnection
    Dim DTBLE_ITEMS As DataTable
    ''' <summary>
    ''' These are set only in ShowMeNow and are used only as the pCOMPANYID and pUSER_ID values of
    ''' each row that SaveData writes.
    ''' </summary>
    Dim COMPANY_ID, USER_ID As Integer

#Region "GRDITEM"

#Region "Decalre"

    ''' <summary>
    ''' Holds one grid column index per field, and every grid read and write goes through grdcol.
    ''' trid carries the row's own TRNASID and itemid carries the ingredient's itemmaster id; both
    ''' columns are hidden.
    ''' </summary>
    Structure grdcols
        Public srno, desc, pcs, qty, per, rate, trid, itemid As Integer
    End Structure
    Dim grdcol As grdcols

#End Region

    Private Sub InitlizeGrd()
        Try
            With grdcol
                ' Column 0 is the fixed SrNo column, so the ingredient name sits in column 1 and
                ' the hidden keys occupy the last two of the eight columns.
                .srno = 0 : .desc = 1 : .pcs = 2 : .qty = 3 : .per = 4 : .rate = 5 : .trid = 6 : .itemid = 7
            End With

            With Me.flx_incred
                ' Setting one row that is also the fixed row leaves only the header, which clears
                ' any rows left from earlier use.
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 8 : .Cols.Fixed = 1
                .Item(0, grdcol.srno) = "SrNo" : .Item(0, grdcol.desc) = "Ingredient" : .Item(0, grdcol.pcs) = "Pieces" : .Item(0, grdcol.qty) = "Quantity" : .Item(0, grdcol.per) = "PER" : .Item(0, grdcol.rate) = "Rate"
                .Cols(grdcol.srno).Width = 45 : .Cols(grdcol.pcs).Width = 60 : .Cols(grdcol.qty).Width = 100 : .Cols(grdcol.per).Width = 60 : .Cols(grdcol.rate).Width = 90
                .Cols(grdcol.trid).Visible = False : .Cols(grdcol.itemid).Visible = False
                ' The ingredient column gets whatever width is left after the other visible
                ' columns. For example, 45+60+100+60+90 gives 355; with a grid 800 wide, desc
                ' becomes 800-355-20 = 425. Hidden trid and itemid are not counted.
                Dim xWidth As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    With .Cols(i)
                        If .Visible = True Then
                            If i <> grdcol.desc Then
                                xWidth = xWidth + .Width
                            End If
                        End If
                    End With
                Next
                .Cols(grdcol.desc).Width = .Width - xWidth - 20
                ' The DataType makes the grid parse edits as numbers, and Format fixes the
                ' displayed text. GetDataDisplay later returns that text, which is why Val is used
                ' to read values such as "2.50000".
                .Cols(grdcol.pcs).DataType = GetType(Integer) : .Cols(grdcol.pcs).Format = "0"
                .Cols(grdcol.qty).DataType = GetType(Double) : .Cols(grdcol.qty).Format = "0.00000"
                .Cols(grdcol.rate).DataType = GetType(Double) : .Cols(grdcol.rate).Format = "0.00"
                ' PER is picked from this fixed list; InsertRow fills it with "QTY" on each new
                ' row.
                .Cols(grdcol.per).ComboList = "PCS|QTY|KG|MTRS"
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InitlizeGrd")
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes, Ctrl+S saves and Ctrl+D deletes, each by clicking its button. PerformClick does
    ''' nothing while btn_del is hidden, so Ctrl+D has no effect until a parent with saved
    ''' ingredients is loaded.
    ''' </summary>
    Private Sub ingredientform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If
        If e.Control = True And e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
        End If
        If e.Control = True And e.KeyCode = Keys.D Then
            btn_del.PerformClick()
        End If
    End Sub

    Private Sub ingredientform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Builds the ingredient dropdown from the cached table and leaves out the parent itself, so an
    ''' item cannot be picked as its own ingredient. With items A(1), B(2) and C(3) and itemid 2,
    ''' the list is "A|C|", in the ITEMNAME order that LoadItems loaded. On error it returns "".
    ''' </summary>
    Private Function LoadIngredientsLister(itemid As Integer) As String
        Dim lister As String = ""
        Dim rows() As DataRow
        Dim QUERY As String = "SELECT ITEMNAME FROM itemmaster WHERE TRNASID<>" & itemid & " ORDER BY ITEMNAME;"
        Try
            Cursor = Cursors.WaitCursor
            ' The list is cleared first, so a failure part-way through leaves the dropdown empty
            ' instead of holding the previous parent's names.
            flx_incred.Cols(grdcol.desc).ComboList = ""
            rows = DTBLE_ITEMS.Select("TRNASID<>" & itemid)
            For i = 0 To rows.Length - 1
                lister = lister & rows(i)("ITEMNAME") & "|"
            Next
            flx_incred.Cols(grdcol.desc).ComboList = lister

        Catch ex As Exception
            lister = ""
            Exceptions(ex.Message, "LoadIngredientsLister")
        Finally
            Cursor = Cursors.Default
        End Try
        Return lister
    End Function

    ''' <summary>
    ''' Fills the grid from the parent's ITEM_SUB rows and returns True only when at least one row
    ''' was loaded. Each row keeps its TRNASID and ITEM_ID in the hidden columns, so SaveData writes
    ''' loaded rows again under the same TRNASID.
    ''' </summary>
    Private Function LoadIngredients(ByVal parentid As Integer) As Boolean
        LoadIngredients = False
        Dim SRNO As Integer = 0
        Dim DT_ITEM_SUB As New DataTable
        Dim QUERY As String = "SELECT * FROM ITEM_SUB WHERE PARENT_ITM_ID=" & parentid & ";"
        Try
            Using fillit As New MySqlDataAdapter(QUERY, CONN)
                fillit.Fill(DT_ITEM_SUB)
            End Using

            With Me.flx_incred
                ' Dropping to the header row before resizing ensures that no values from the
                ' previous parent survive. Redraw stays off until every row is written.
                .Rows.Count = 1 : .Redraw = False
                .Rows.Count = DT_ITEM_SUB.Rows.Count + 1
                For Each rowv As DataRow In DT_ITEM_SUB.Rows
                    SRNO = SRNO + 1
                    ' Rows are numbered from 1 below the header, so row 3 shows "003".
                    .Item(SRNO, grdcol.srno) = SRNO.ToString("000")
                    .Item(SRNO, grdcol.desc) = rowv("ITEMNAME")
                    .Item(SRNO, grdcol.pcs) = rowv("PCS")
                    .Item(SRNO, grdcol.qty) = rowv("QTY")
                    .Item(SRNO, grdcol.per) = rowv("PER")
                    .Item(SRNO, grdcol.rate) = rowv("ITEMRATE")
                    .Item(SRNO, grdcol.trid) = rowv("TRNASID")
                    .Item(SRNO, grdcol.itemid) = rowv("ITEM_ID")
                    LoadIngredients = True
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            LoadIngredients = False
            Exceptions(ex.Message, "LoadIngredients")
        Finally
            DT_ITEM_SUB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Disposes the cached table, the services object and the form. The Finally block closes CONN
    ''' even when a disposal throws; State is a non-zero value for every state except Closed, so any
    ''' open state leads to Close.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_ITEMS.Dispose()
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If CONN.State Then
                CONN.Close()
            End If
        End Try
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        CloseMe()
    End Sub

    ''' <summary>
    ''' Enter in the parent combo moves on to the grid for data entry.
    ''' </summary>
    Private Sub cmb_items_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_items.KeyDown
        If e.KeyCode = Keys.Enter Then
            flx_incred.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tag holds the selected parent's key and goes back to 0 when nothing is selected, which the
    ''' Validating check then reports as invalid. After the rows load, InsertRow adds a blank row
    ''' only when every loaded row is complete, and the dropdown is then rebuilt without this
    ''' parent.
    ''' </summary>
    Private Sub cmb_items_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_items.SelectedIndexChanged
        If cmb_items.SelectedIndex < 0 Then
            cmb_items.Tag = 0
        Else
            With CType(cmb_items.Items(cmb_items.SelectedIndex), ItemData1)
                cmb_items.Tag = .ItemDataID
                If Me.LoadIngredients(cmb_items.Tag) = False Then
                    btn_del.Visible = False
                Else
                    btn_del.Visible = True
                End If
                InsertRow()
                LoadIngredientsLister(cmb_items.Tag)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reset clears both the rows and the columns of the cached table, so Fill rebuilds its schema
    ''' on each call. The function returns False on an empty table, which makes ShowMeNow close the
    ''' form. BeginUpdate and EndUpdate hold off repaints while the combo is refilled.
    ''' </summary>
    Private Function LoadItems() As Boolean
        LoadItems = False
        Dim Query As String = "SELECT * FROM ITEMMASTER ORDER BY ITEMNAME;"
        Try
            Cursor = Cursors.WaitCursor
            DTBLE_ITEMS.Reset()
            Using fillit As New MySqlDataAdapter(Query, CONN)
                fillit.Fill(DTBLE_ITEMS)
            End Using
            With cmb_items
                .BeginUpdate()
                .Items.Clear()
                If DTBLE_ITEMS.Rows.Count > 0 Then
                    For Each rowv As DataRow In DTBLE_ITEMS.Rows
                        .Items.Add(New ItemData1(rowv("ITEMNAME"), rowv("TRNASID"), ""))
                    Next
                    LoadItems = True
                Else
                    LoadItems = False
                End If
                .EndUpdate()
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As Exception
            LoadItems = False
            Exceptions(ex.Message, "LoadItems")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Three checks run in order: blank text, text that matches no listed item exactly, and a zero
    ''' Tag. Only the first failing check's message is set. SaveData calls this handler directly
    ''' with Nothing for both arguments and then reads GetError, so the handler must not use sender
    ''' or e.
    ''' </summary>
    Private Sub cmb_items_Validating(sender As Object, e As CancelEventArgs) Handles cmb_items.Validating
        If cmb_items.Text.Trim.Length = 0 Then
            errpr.SetError(cmb_items, "Parent Item can not be blank.")
        ElseIf cmb_items.FindStringExact(cmb_items.Text) < 0 Then
            errpr.SetError(cmb_items, "Parent Item does not exist." & vbNewLine & "Select only from the listed Item.")
        ElseIf Val(cmb_items.Tag) = 0 Then
            errpr.SetError(cmb_items, "Parent Item Key not valid.")
        Else
            errpr.SetError(cmb_items, "")
        End If
    End Sub

    ''' <summary>
    ''' With only the header present, a row is always added. Otherwise each data row must have a
    ''' name, a quantity above 0 and a rate above 0. The first row that fails shows a message, moves
    ''' to the failing column and stops, and no row is added. For example, if row 2 has quantity 0,
    ''' "Quantity not valid" appears and the grid is unchanged.
    ''' </summary>
    Private Sub InsertRow()
        Dim index As Integer = 0
        Dim isadd As Boolean = False
        Try
            With flx_incred
                If .Rows.Count = 1 Then
                    index = .Rows.Add.Index
                    .Item(index, grdcol.srno) = index.ToString("000")
                    ' New rows start with key 0 in both hidden columns. SaveData saves only rows
                    ' whose itemid was later set, and gives rows whose trid is 0 a newly fetched
                    ' TRNASID.
                    .Item(index, grdcol.trid) = 0
                    .Item(index, grdcol.itemid) = 0
                    .Item(index, grdcol.per) = "QTY"
                    .Row = index : .Col = grdcol.desc : .Focus()
                Else
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, grdcol.desc).Trim.Length = 0 Then
                            MessageBox.Show("Could not create new row." & vbNewLine & "Ingredient not valid.",
                                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.desc : .Focus()
                            isadd = False : Exit For
                        End If
                        If Val(.GetDataDisplay(i, grdcol.qty)) <= 0 Then
                            MessageBox.Show("Could not create new row." & vbNewLine & "Quantity not valid.",
                                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.qty : .Focus()
                            isadd = False : Exit For
                        End If
                        If Val(.GetDataDisplay(i, grdcol.rate)) <= 0 Then
                            MessageBox.Show("Could not create new row." & vbNewLine & "Rate not valid.",
                                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Col = grdcol.rate : .Focus()
                            isadd = False : Exit For
                        End If
                        ' isadd ends True only when the loop passes every row, because each
                        ' failure sets it False before Exit For.
                        isadd = True
                    Next
                    If isadd = True Then
                        index = .Rows.Add.Index
                        .Item(index, grdcol.srno) = index.ToString("000")
                        .Item(index, grdcol.trid) = 0
                        .Item(index, grdcol.itemid) = 0
                        .Item(index, grdcol.per) = "QTY"
                        .Row = index : .Col = grdcol.desc : .Focus()
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InsertRow")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected grid rows after confirmation, with No as the default. The database is
    ''' unchanged until SaveData rewrites the parent's rows, and the remaining SrNo values are not
    ''' renumbered.
    ''' </summary>
    Private Sub RemoveRow()
        Try
            If MessageBox.Show("Are you sure you want to remove selected row(s).",
               My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                With flx_incred
                    For Each rowv As Row In .Rows.Selected
                        .Rows.Remove(rowv)
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveRow")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the name in the cached table and returns the first match's TRNASID, or 0 after a
    ''' message when nothing matches. Single quotes are doubled so the filter expression stays
    ''' valid; for example, Baker's becomes ITEMNAME='Baker''s'.
    ''' </summary>
    Private Function GetItemID(ByVal itemname As String) As Integer
        GetItemID = 0
        Dim Grows() As DataRow
        Try
            Cursor = Cursors.WaitCursor
            Grows = DTBLE_ITEMS.Select(("ITEMNAME='" + (Replace(itemname, "'", "''") + "'")))
            If Grows.Length = 0 Then
                MessageBox.Show(("Referred Item, " _
                                + (itemname + " does not exist.")), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                GetItemID = Val(Grows(0)("TRNASID"))
            End If
        Catch em As Exception
            GetItemID = 0
            Exceptions(em.Message, "GetItemID")
        Finally
            Grows = Nothing
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Drives left-to-right entry: each accepted edit moves to the next column. An invalid name,
    ''' quantity or rate shows a message and keeps the current column, and an accepted rate calls
    ''' InsertRow to start the next row.
    ''' </summary>
    Private Sub flx_incred_AfterEdit(sender As Object, e As RowColEventArgs) Handles flx_incred.AfterEdit
        Dim itid As Integer = 0
        Try
            Select Case e.Col
                Case grdcol.desc
                    If flx_incred.GetDataDisplay(e.Row, e.Col).Trim.Length = 0 Then
                        MessageBox.Show("Invalid Item reference.", My.Application.Info.Title,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        itid = GetItemID(flx_incred.GetDataDisplay(e.Row, e.Col))
                        If itid > 0 Then
                            ' Writing the resolved id here is what marks the row for saving,
                            ' because SaveData skips rows whose itemid is not above 0.
                            flx_incred.Item(e.Row, grdcol.itemid) = itid
                            flx_incred.Col = e.Col + 1
                        End If
                    End If
                Case grdcol.pcs
                    flx_incred.Col = e.Col + 1
                Case grdcol.qty 'qty
                    If Val(flx_incred.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                        MessageBox.Show("Invalid Quantity reference.", My.Application.Info.Title,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        flx_incred.Col = e.Col + 1
                    End If
                Case grdcol.per
                    flx_incred.Col = e.Col + 1
                Case grdcol.rate
                    If Val(flx_incred.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                        MessageBox.Show("Invalid Rate reference.", My.Application.Info.Title,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        InsertRow()
                    End If
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "AF")
        End Try
    End Sub

    ''' <summary>
    ''' Insert adds a row, still subject to the checks in InsertRow, and Shift+Delete removes the
    ''' selected rows.
    ''' </summary>
    Private Sub flx_incred_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_incred.KeyDown
        If e.Control = False And e.KeyCode = Keys.Insert Then
            InsertRow()
        End If
        If e.Control = False And e.Shift = True And e.KeyCode = Keys.Delete Then
            RemoveRow()
        End If
    End Sub

    ''' <summary>
    ''' After a successful save, Yes clears the grid and the parent so another parent can be
    ''' entered, and No closes the form.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        If SaveData() Then
            If MessageBox.Show("Ingredients have been saved successfully." & vbNewLine & "Do you have more entries?",
                           My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Clears the grid back to the header row only and clears the parent selection, so
                ' Tag goes back to 0 until an item is selected again.
                flx_incred.Rows.Count = 1
                cmb_items.SelectedIndex = -1
                cmb_items.Focus()
            Else
                CloseMe()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves by replacing: every ITEM_SUB row of the parent is deleted first, then each qualifying
    ''' grid row is inserted again through Insert_item_sub, all in one transaction, so a failed
    ''' insert keeps the old rows. It returns True even when no row qualifies, which leaves the
    ''' parent with no ingredients.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False : Dim trid As Integer = 0
        Dim trn As MySqlTransaction = Nothing
        Try
            ' The Validating handler is called directly so the same checks run even when the combo
            ' never lost focus.
            cmb_items_Validating(Nothing, Nothing)
            If errpr.GetError(cmb_items) <> "" Then
                MessageBox.Show("Referred Item not valid.", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmb_items.Focus()
            Else
                trn = CONN.BeginTransaction
                ' All existing rows for the parent are deleted first, so rows removed from the
                ' grid disappear from the table on save.
                Services.ExecuteQuery("DELETE FROM ITEM_SUB WHERE PARENT_ITM_ID=" & Val(cmb_items.Tag) & ";", True, CONN)
                Using cmd As New MySqlCommand("Insert_item_sub", CONN)
                    With cmd
                        .CommandType = CommandType.StoredProcedure : .CommandTimeout = CONN.ConnectionTimeout
                        With flx_incred
                            For i As Integer = 1 To .Rows.Count - 1
                                ' Rows without a resolved ingredient id, such as the trailing
                                ' blank row, are skipped.
                                If Val(.GetDataDisplay(i, grdcol.itemid)) > 0 Then
                                    If Val(.GetDataDisplay(i, grdcol.trid)) <= 0 Then
                                        trid = Services.GetMaxNo("item_sub", "TRNASID", "", CONN)
                                    Else
                                        trid = Val(.GetDataDisplay(i, grdcol.trid))
                                    End If
                                    ' The names here must match the parameters of the
                                    ' Insert_item_sub stored procedure. They are cleared after
                                    ' each row so the one command object can be reused for every
                                    ' row.
                                    cmd.Parameters.AddWithValue("pTRNASID", trid)
                                    cmd.Parameters.AddWithValue("pPARENT_ITM_ID", cmb_items.Tag)
                                    cmd.Parameters.AddWithValue("pITEM_ID", Val(.GetDataDisplay(i, grdcol.itemid)))
                                    cmd.Parameters.AddWithValue("pITEMNAME", .GetDataDisplay(i, grdcol.desc))
                                    cmd.Parameters.AddWithValue("pCOMPANYID", COMPANY_ID)
                                    cmd.Parameters.AddWithValue("pPCS", Val(.GetDataDisplay(i, grdcol.pcs)))
                                    cmd.Parameters.AddWithValue("pQTY", Val(.GetDataDisplay(i, grdcol.qty)))
                                    cmd.Parameters.AddWithValue("pPER", .GetDataDisplay(i, grdcol.per))
                                    cmd.Parameters.AddWithValue("pITEMRATE", Val(.GetDataDisplay(i, grdcol.rate)))
                                    cmd.Parameters.AddWithValue("pUSER_ID", USER_ID)
                                    cmd.ExecuteNonQuery() : cmd.Parameters.Clear()
                                End If
                            Next
                        End With
                        trn.Commit()
                        Return True
                    End With
                End Using
            End If
        Catch ex As Exception
            SaveData = False
            ' trn is still Nothing when the failure happens before BeginTransaction, so only a
            ' transaction that was started is rolled back.
            If trn IsNot Nothing Then trn.Rollback()
            Exceptions(ex.Message, "SaveData")
        End Try
    End Function

    ''' <summary>
    ''' The three buttons share these Enter and Leave handlers, and red text marks the button that
    ''' has focus.
    ''' </summary>
    Private Sub btn_Save_Enter(sender As Object, e As EventArgs) Handles btn_Save.Enter, btn_del.Enter, btn_close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Save_Leave(sender As Object, e As EventArgs) Handles btn_Save.Leave, btn_del.Leave, btn_close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Deletes every ITEM_SUB row of the selected parent right away, without going through the grid
    ''' or SaveData. The form closes only when ExecuteQuery reports success; otherwise it stays open
    ''' with the grid unchanged.
    ''' </summary>
    Private Sub btn_del_Click(sender As Object, e As EventArgs) Handles btn_del.Click
        Try
            If MessageBox.Show("Are you sure you want to delete the ingredients of " + cmb_items.Text + "?",
                               My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Services.ExecuteQuery("DELETE FROM item_sub WHERE PARENT_ITM_ID=" & Val(cmb_items.Tag) & ";", True, CONN) Then
                    MessageBox.Show("Ingredients have been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CloseMe()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "DEL")
        End Try
    End Sub

#End Region

End Class
