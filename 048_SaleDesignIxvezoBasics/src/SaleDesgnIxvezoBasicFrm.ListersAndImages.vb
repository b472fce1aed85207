' Places and toggles the floating account and design picker panels and the design image preview
' over the sale-entry grids. It also copies the chosen account from the account lister into the
' main, party or delivery text box, and keeps a filmstrip of design images in step with the
' designs in the entry grid. The lister methods only show, hide and position panels relative to
' the active control or the current grid cell. The image methods key the filmstrip by DESIGN_ID:
' DP_ADD_IMAGES loads a file once per id, MOVE_BETWEEN_ROWS selects an image already loaded, and
' REMOVE_IMAGE_AFTEREDIT drops images whose id no longer appears in the grid.
Imports System.IO

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the LeaveEdit and StartEdit handlers, so every edit reuses these two Font objects
    ''' instead of creating a new one per event.
    ''' </summary>
    Private ReadOnly _entryRegularFont As New Font("Tahoma", 8, FontStyle.Regular)
    Private ReadOnly _entryBoldFont As New Font("Tahoma", 8, FontStyle.Bold)

    ''' <summary>
    ''' With Delivery False the panel is sized from the entry grid and placed 22 px below the active
    ''' control inside gpBx_Head_1. With Delivery True it is placed under the current cell of
    ''' flx_Misc_Defalt and keeps its height. Both branches read Me.ActiveControl, so the calling
    ''' control must still have focus.
    ''' </summary>
    Private Sub ShowAccountLister(ByVal mShow As Boolean, Optional ByVal Delivery As Boolean = False)
        Try

            If mShow = True Then

                If Delivery = False Then
                    ' Two thirds of the entry grid, e.g. a 300 px grid gives a 200 px list.
                    pnl_AccList.Height = flx_Entry.Height / 1.5
                    pnl_AccList.Top = gpBx_Head_1.Top + Me.ActiveControl.Top + 22
                    pnl_AccList.Left = Me.ActiveControl.Left + 2

                Else
                    pnl_AccList.Top = flx_Misc_Defalt.GetCellRect(flx_Misc_Defalt.Row, flx_Misc_Defalt.Col).Top + gbBx_Misc.Top + 20
                    pnl_AccList.Left = Me.ActiveControl.Left

                End If
                pnl_AccList.Visible = mShow
                pnl_AccList.BringToFront()

            Else

                pnl_AccList.Visible = mShow
                ' Hiding also sends the panel behind the other controls so it no longer covers
                ' them.
                pnl_AccList.SendToBack()

            End If

        Catch ex As Exception

            Exceptions(ex.Message, "ShowAccountLister")

        End Try

    End Sub
    ''' <summary>
    ''' Puts pnl_ItemList just under the current cell of flx_Entry, lined up with the DESG column,
    ''' at half the grid's height. Errors are reported under the name "ShowItemLister".
    ''' </summary>
    Private Sub ShowDesignLister(ByVal mShow As Boolean)
        Try

            If mShow = True Then

                pnl_ItemList.Height = flx_Entry.Height / 2

                With flx_Entry

                    ' Cell top plus the grid and group box offsets gives form coordinates; adding
                    ' the cell height puts the panel at the cell's bottom edge rather than over
                    ' it.
                    pnl_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + gpBx_Entry.Top + .GetCellRect(.Row, .Col).Height


                    pnl_ItemList.Left = .Cols("DESG").Left + .Left + gpBx_Entry.Left

                End With
                pnl_ItemList.Visible = mShow

                pnl_ItemList.BringToFront()

            Else

                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()

            End If

        Catch ex As Exception

            Exceptions(ex.Message, "ShowItemLister")

        End Try

    End Sub

    ''' <summary>
    ''' Applies the current row of flx_AccList to the text box chosen by senderTextBox.Name; any
    ''' other name does nothing, and an empty lister exits silently. The main account may not reuse
    ''' the party account's TrnasID, and the party and delivery accounts may not reuse the main
    ''' account's. A clash shows a warning and changes nothing.
    ''' </summary>
    Private Sub SelectAccount(ByVal senderTextBox As System.Windows.Forms.TextBox)
        Try
            With flx_AccList
                If .Rows.Count < 1 Then Exit Sub
                Select Case senderTextBox.Name

                    Case "txt_MainAc"

                        With flx_AccList
                            ' Val on the Tag makes an unset Tag compare as 0.
                            If Val(txt_Account.Tag) = .Item(.Row, "TrnasID") Then
                                MessageBox.Show("This Account already referred as Party Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If

                            txt_MainAc.Tag = .Item(.Row, "TrnasID")
                            txt_MainAc.Text = .Item(.Row, "Reference")

                            If Not EditMode Then

                                Me.Text = "New Design-wise Sale Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"

                            Else

                                Me.Text = "Design-wise Sale Entry Edit of Voucher [" & txt_VucherNo.Text & "]"

                            End If

                            ' The main account id and name are also kept in form fields, and the
                            ' id is what ShowCurrentBalances receives below.
                            _mnuMasterAcID = txt_MainAc.Tag
                            _mnuAccountName = txt_MainAc.Text
                        End With

                        ShowAccountLister(False)

                        ShowCurrentBalances(_mnuMasterAcID, False)

                        txt_Account.Focus()

                    Case "txt_Account"
                        With flx_AccList

                            If Val(txt_MainAc.Tag) = flx_AccList.Item(.Row, "TrnasID") Then
                                System.Windows.Forms.MessageBox.Show("This Account already referred as Sale Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If

                            Dim row = .Row

                            ' Picking the party account also defaults the delivery account to the
                            ' same row and writes its reference into cell (4,1) of
                            ' flx_Misc_Defalt.
                            txt_Account.Tag = .Item(row, "TrnasID")
                            txt_Account.Text = .Item(row, "Reference")
                            flx_Misc_Defalt(4, 1) = .Item(row, "Reference")
                            txt_delivery.Text = .Item(row, "Reference")
                            txt_delivery.Tag = .Item(row, "TrnasID")
                            ' Val turns a blank or non-numeric TDS or AcSDays value into 0.
                            _TDSPercentage = Val(.Item(row, "TDS"))
                            _SDays = Val(.Item(row, "AcSDays"))

                            ' The city is copied into flx_Misc cell (1,7) only when
                            ' ALLOW_DESPATCH_DETAILS is set.
                            If ALLOW_DESPATCH_DETAILS Then flx_Misc.Item(1, 7) = .Item(row, "city")

                        End With

                        ShowAccountLister(False)
                        ShowCurrentBalances(txt_Account.Tag, True)
                        SetAccountMiscInfo(txt_Account.Tag)

                        ' Focus skips the voucher number when it cannot be edited.
                        If txt_VucherNo.ReadOnly = True Then
                            txt_Bill.Focus()
                        Else
                            txt_VucherNo.Focus()
                        End If

                    Case "txt_delivery"
                        With flx_AccList
                            ' Only the main account is rejected here, so the delivery account may
                            ' be the same as the party account.
                            If Val(txt_MainAc.Tag) = flx_AccList.Item(.Row, "TrnasID") Then
                                System.Windows.Forms.MessageBox.Show("This Account already referred as Sale Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            txt_delivery.Tag = .Item(.Row, "TrnasID")
                            txt_delivery.Text = .Item(.Row, "Reference")
                        End With

                        ShowAccountLister(False)
                End Select
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SelectAccount")
        End Try
    End Sub

    Private Sub txtmsk_Date_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtmsk_Date.KeyDown
        ' Ctrl+Enter is tested first so it toggles the calendar instead of acting as a plain
        ' Enter. Up, Enter and Down move focus by sending Shift+Tab or Tab keystrokes.
        If (e.KeyCode = Keys.Enter And e.Control) Then
            If MCalendar.Visible Then
                MCalendar.SendToBack()
                MCalendar.Visible = False
                txtmsk_Date.Focus()
            Else
                MCalendar.BringToFront()
                MCalendar.Visible = True
                MCalendar.Focus()
            End If
        ElseIf e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub flx_Entry_Enter(sender As Object, e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                ' Adds a data row under the header row when the grid has none, so the cursor has a
                ' row to land on.
                If .Rows.Count <= 1 Then .Rows.Add()
                .Col = FindColumn("DESG")
            End With

            ShowImagePreview(True)

        Catch ex As Exception
            Exceptions(ex.Message, "fE # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' On show, Enabled and Visible are set only when the panel is hidden, but BringToFront runs on
    ''' every call. On hide, the panel is always disabled, hidden and sent to the back.
    ''' </summary>
    Private Sub ShowImagePreview(ByVal mShow As Boolean)
        If mShow Then
            If pnl_desPrew.Visible = False Then
                pnl_desPrew.Enabled = mShow
                pnl_desPrew.Visible = mShow
            End If
        Else
            pnl_desPrew.Enabled = mShow
            pnl_desPrew.Visible = mShow
        End If
        If mShow Then
            pnl_desPrew.BringToFront()
        Else
            pnl_desPrew.SendToBack()
        End If
    End Sub

    ''' <summary>
    ''' Needs a positive DESIGN_ID and a non-empty DESIGN_IMG in the row. If the id is already in
    ''' the filmstrip, it is only selected. Otherwise the file IMAGE_PATH plus the trimmed name is
    ''' loaded and added with the row's DESG as caption, then selected. The wait cursor is reset in
    ''' Finally even when loading fails.
    ''' </summary>
    Sub DP_ADD_IMAGES(currentRow As Integer)
        Dim id As Integer = 0
        Try
            Try
                Cursor = Cursors.WaitCursor
                With Me.flx_Entry
                    If Val(.GetDataDisplay(currentRow, "DESIGN_ID")) > 0 Then
                        If .GetDataDisplay(currentRow, "DESIGN_IMG") <> "" Then
                            id = CHECK_IMAGE_EXISTANCE(Val(.GetDataDisplay(currentRow, "DESIGN_ID")))
                            If id = 0 Then
                                Dim img As Image
                                Using fs As New System.IO.FileStream(IMAGE_PATH + .GetDataDisplay(currentRow, "DESIGN_IMG").Trim(), IO.FileMode.Open)
                                    Using src As Image = Image.FromStream(fs)
                                        ' Copying into a new Bitmap lets the stream and source
                                        ' image be disposed while the filmstrip keeps a usable
                                        ' image, since an Image made by FromStream depends on its
                                        ' stream staying open.
                                        img = New Bitmap(src)
                                    End Using
                                End Using
                                fsctrl.AddImage(New Filmstrip.FilmstripImage(.GetDataDisplay(currentRow, "DESIGN_ID"), img, .GetDataDisplay(currentRow, "DESG")))
                                id = Val(.GetDataDisplay(currentRow, "DESIGN_ID"))
                            End If
                        End If
                    End If
                End With
                If id > 0 Then fsctrl.SelectedImageID = id

            Catch ex As Exception
                Exceptions(ex.Message, "DP_ADD_IMAGES")
            End Try
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' A linear scan that returns the id itself when found and 0 when not, so callers read any
    ''' result above 0 as "present".
    ''' </summary>
    Private Function CHECK_IMAGE_EXISTANCE(id As Integer) As Integer
        Dim imgID As Integer = 0
        For Each img In fsctrl.ImagesCollection
            If img.Id = id Then imgID = img.Id : Exit For
        Next
        Return imgID
    End Function

    ''' <summary>
    ''' Only changes the selection and never loads an image, so rows whose design was not added
    ''' through DP_ADD_IMAGES leave the selection unchanged.
    ''' </summary>
    Private Sub MOVE_BETWEEN_ROWS(currentrow As Integer)
        With Me.flx_Entry
            If Val(.GetDataDisplay(currentrow, "DESIGN_ID")) > 0 Then
                If CHECK_IMAGE_EXISTANCE(Val(.GetDataDisplay(currentrow, "DESIGN_ID"))) > 0 Then
                    fsctrl.SelectedImageID = Val(.GetDataDisplay(currentrow, "DESIGN_ID"))
                End If
            End If
        End With
    End Sub

    Private Sub REMOVE_IMAGES(currentrow As Integer)
        Try
            Me.Cursor = Cursors.WaitCursor
            With Me.flx_Entry
                ' Checking first means RemoveImage is only called for an id the filmstrip holds.
                Dim id As Integer = CHECK_IMAGE_EXISTANCE(Val(.GetDataDisplay(currentrow, "DESIGN_ID")))
                If id > 0 Then fsctrl.RemoveImage(Val(.GetDataDisplay(currentrow, "DESIGN_ID")))
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "REMOVE_IMAGES")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CLEAR_ALL_IMAGES()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' ClearAllImages is skipped when the collection is already empty.
            If fsctrl.ImagesCollection.Length > 0 Then fsctrl.ClearAllImages()
        Catch ex As Exception
            Exceptions(ex.Message, "CLEAR_ALL_IMAGES")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Removes every filmstrip image whose id is not found in any data row of flx_Entry.
    ''' </summary>
    Private Sub REMOVE_IMAGE_AFTEREDIT()
        Try
            Me.Cursor = Cursors.WaitCursor
            For Each img In fsctrl.ImagesCollection
                If SEARCH_IMG_IN_GRD(img.Id) = False Then fsctrl.RemoveImage(img.Id)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "REMOVE_IMAGE_AFTEREDIT")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' USE TO FLAG
    ''' </summary>
    Private Function SEARCH_IMG_IN_GRD(id As Integer)
        Dim flag As Boolean = False
        Try
            With Me.flx_Entry
                ' Starts at 1 to skip the header row and compares Val of the displayed DESIGN_ID.
                ' Stops at the first match.
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "DESIGN_ID")) = id Then flag = True : Exit For
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SEARCH_IMG_IN_GRD")
        Finally
        End Try
        Return flag
    End Function

    Private Sub flx_Entry_LeaveEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.LeaveEdit
        ' After an edit the cell takes the "Black" style, plain black Tahoma 8. StartEdit below
        ' marks the cell being edited in bold red, so only the live cell stands out.
        Dim cs As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("Black")
        Dim redFont As Font = _entryRegularFont
        cs.ForeColor = Color.Black
        cs.Font = redFont
        flx_Entry.SetCellStyle(e.Row, e.Col, cs)
    End Sub

    Private Sub flx_Entry_StartEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.StartEdit
        Dim redFont As Font = _entryBoldFont
        Dim cs As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("Red")
        cs.ForeColor = Color.Red
        cs.Font = redFont
        flx_Entry.SetCellStyle(e.Row, e.Col, cs)
    End Sub

    Private Sub flx_Entry_MouseDown(sender As Object, e As MouseEventArgs) Handles flx_Entry.MouseDown
        ' A right-click on the entry grid calls SetContextMenu with True; the add/less grid uses
        ' False.
        If e.Button = Windows.Forms.MouseButtons.Right Then SetContextMenu(True)
    End Sub

    Private Sub txt_Challan_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Challan.KeyDown
        ' Any key sets Tag to 1, and only Enter or Down, which leave the box, set it back to 0.
        txt_Challan.Tag = 1
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Enter, Keys.Down
                SendKeys.Send("{TAB}")
                txt_Challan.Tag = 0
        End Select
    End Sub


#Region "flx_AddLess"

    ''' <summary>
    ''' The header row and an empty grid are ignored, and the Description column is always editable.
    ''' For other columns, a cell whose back color equals _bckColor keeps the event's default
    ''' Cancel. Otherwise a row with no TransID or a TransID of 0 is locked, e.g. TransID 0 sets
    ''' Cancel. A row whose Behavior is "TDS" (case-insensitive) locks only its PostInAC column.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 OrElse e.Row = 0 Then Exit Sub
                Dim rng As C1.Win.C1FlexGrid.CellRange = .GetCellRange(e.Row, e.Col)
                If Not e.Col = flxALCols.Description Then
                    If rng.StyleDisplay.BackColor = _bckColor Then
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                        e.Cancel = True
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                        e.Cancel = True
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

    Private Sub flx_AddLess_Enter(sender As Object, e As System.EventArgs) Handles flx_AddLess.Enter
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                ' Entering the grid puts the cursor on the Description column.
                .Col = flxALCols.Description
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub

    Private Sub flx_AddLess_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Escape on an empty Description cell leaves the grid and moves to column
                        ' 1 of flx_Misc_Defalt.
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(False)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_AddLess, 0)
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # KDn")
        Finally
        End Try
    End Sub

    Private Sub flx_AddLess_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then SetContextMenu(False)
    End Sub

#End Region

End Class
