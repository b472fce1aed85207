' Lets the user assign each party account to a group account, one grid row per account, with the
' group chosen from a combo box listing the same accounts. ShowMeNow sets up the form: it opens a
' MySQL connection, lays out the controls, configures the grid, loads the accounts, and only then
' shows the form. AfterEdit checks each typed group name against the combo list and stores the
' matching Id, or -1, in a hidden column. Save (button or Ctrl+S) calls the stored procedure
' Update_AccountMaster_Group for each row whose group differs from the loaded one. Restore sends
' each account's own Id as its group. The single connection stays open while the form lives and is
' closed in FormClosed, or in ShowMeNow when the form never appears.
Imports C1.Win.C1FlexGrid
Public Class PartyGroup
    ''' <summary>
    ''' Grid column indexes, all zero until InitializeGrds assigns them, so no grid access by column
    ''' is meaningful before that call.
    ''' </summary>
    Private flxEcols As flxEcol
    Private _CompanyID As Integer = 0
    ''' <summary>
    ''' Written by AlignControls and read by InitializeGrds to pick column widths, which is why
    ''' ShowMeNow aligns controls before initializing the grid.
    ''' </summary>
    Private _ScreenWidth As Integer = 0
    ''' <summary>
    ''' Accounts returned for the company; Tables(0) rows map in order onto grid rows 1..n, and
    ''' SearchGroupAccount looks group names up in this same table.
    ''' </summary>
    Private AcGrpDSet As Data.DataSet
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection shared by every stored-procedure call on this form; ShowMeNow opens it and
    ''' FormClosed closes it.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection

    ''' <summary>
    ''' Column 0 is the fixed serial-number column; columns 4 to 6 are hidden and carry the Ids that
    ''' saving and restoring compare and send.
    ''' </summary>
    Structure flxEcol
        Dim SrNo As Integer
        Dim MainAccount As Integer
        Dim MainAcAddress As Integer
        Dim GroupAccount As Integer
        Dim MainAcID As Integer
        Dim GroupAcID As Integer
        Dim OldGpID As Integer
    End Structure

    ''' <summary>
    ''' Every method's Catch block routes here; nothing is rethrown, so the caller carries on and
    ''' typically returns its Success flag still False.
    ''' </summary>
    Private Sub Exceptions(ErrMsg As String, ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                                       "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, _
                                       My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each setup step runs only if the previous one returned True, and the form is attached to the
    ''' MDI parent and shown only when all of them succeed.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer)
        Dim Shown As Boolean = False
        'New Services
        Services = New RaldaDor.Services.Fetch(DataBaseName)

        'New Connection
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)

        ' Open the Connection
        conn.Open()

        ' Set Company ID
        Me._CompanyID = CompanyID

        ' Set Form Title
        Me.Text = "Party Account Group Setup"

        If AlignControls(ParentFrm) Then
            If InitializeGrds() Then
                ' Must exist before LoadExistedAccounts, which calls Clear on it before replacing
                ' it.
                AcGrpDSet = New DataSet
                If LoadExistedAccounts() Then
                    '' Set Parent form for the Form
                    Me.MdiParent = ParentFrm
                    ShowProcess(False)
                    Me.Show()
                    Shown = True
                End If
            Else
                MessageBox.Show("Failed to initialize Entry Pad. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Failed to Align Controls. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The close handler runs only for a shown form, so close the connection here otherwise.
        If Not Shown AndAlso conn.State = ConnectionState.Open Then conn.Close()
    End Sub

    ''' <summary>
    ''' Services and AcGrpDSet are used without checks here; ShowMeNow shows the form only after
    ''' both have been set.
    ''' </summary>
    Private Sub PartyGroup_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Close Open Connection
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If

        ' Object Dispose
        Call Services.Dispose()
        Call AcGrpDSet.Dispose()
        Call Me.Dispose()
    End Sub

    ''' <summary>
    ''' Ctrl+Q closes the form; Ctrl+S saves but keeps the form open.
    ''' </summary>
    Private Sub PartyGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Close Form
        If e.Control And e.KeyCode = Keys.Q Then
            Me.Close()
        ElseIf e.Control And e.KeyCode = Keys.S Then
            ' Passing True makes UpdateData show a brief "Item(s) Saved." overlay instead of a
            ' message box.
            UpdateData(True)
        End If
    End Sub

    Private Sub PartyGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' The panel works as a status overlay during long, synchronous work. The text is proper-cased,
    ''' so "Updating Master : abc ltd" is shown as "Updating Master : Abc Ltd". DoEvents in Finally
    ''' lets the panel repaint while the calling loop still holds the UI thread.
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean, Optional ProText As String = "")
        Try
            If mShow Then
                pnl_MainProcess.BringToFront()
            Else
                pnl_MainProcess.SendToBack()
            End If
            lbl_ProText.Text = StrConv(ProText, vbProperCase)
            pnl_MainProcess.Enabled = mShow
            pnl_MainProcess.Visible = mShow
        Catch ex As Exception
            Exceptions(ex.Message, "ShowProcess")
        Finally
            Application.DoEvents()
        End Try
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Close Form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both buttons share these focus handlers.
    ''' </summary>
    Private Sub btn_OK_Enter(sender As Object, e As EventArgs) Handles btn_Close.Enter, btn_Save.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_OK_Leave(sender As Object, e As EventArgs) Handles btn_Close.Leave, btn_Save.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub


    ''' <summary>
    ''' Sizes the form to the available area and positions the buttons relative to it. Without an
    ''' MDI parent, a 1366x768 screen gives a rectangle at (0,78) sized 1361x635.
    ''' </summary>
    Private Function AlignControls(ByVal ParentFrm As Form) As Boolean
        Dim Success As Boolean = False
        Try
            ' Set Location on full screen size: the main window's area below its menus and bars,
            ' its MDI client (less the client's scroll bars) where the window is an MDI child.
            Dim area As New Rectangle(0, My.Computer.Screen.Bounds.Top + 78, My.Computer.Screen.Bounds.Width - 5, My.Computer.Screen.Bounds.Height - 133)
            ' If the parent has no MdiClient, First throws, the Catch reports it, and the function
            ' returns False, so ShowMeNow stops loading.
            If ParentFrm IsNot Nothing AndAlso ParentFrm.IsMdiContainer Then area = ParentFrm.Controls.OfType(Of MdiClient)().First().ClientRectangle : area.Size -= New Size(SystemInformation.VerticalScrollBarWidth, SystemInformation.HorizontalScrollBarHeight)
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = area.Location
            Me.Size = area.Size
            _ScreenWidth = My.Computer.Screen.Bounds.Width

            gpBox_1.Left = 4
            gpBox_1.Top = 2
            ' The group box spans the form less 14 pixels. Close sits 80 pixels in from its right
            ' edge, Save sits left of Close, and Restore sits left of Save, with 5-pixel gaps.
            gpBox_1.Width = Me.Width - 14

            btn_Close.Left = gpBox_1.Width - 80
            btn_Close.Top = Me.Height - btn_Close.Height - 40

            ' The group box ends 10 pixels above the button row.
            gpBox_1.Height = (btn_Close.Top - 10)

            btn_Save.Left = btn_Close.Left - btn_Save.Width - 5
            btn_Save.Top = btn_Close.Top

            btn_Restore.Left = btn_Save.Left - btn_Save.Width - 5
            btn_Restore.Top = btn_Save.Top

            pnl_MainProcess.Left = gpBox_1.Left
            ' The status panel overlays the button row, starting 8 pixels above it.
            pnl_MainProcess.Top = btn_Close.Top - 8
            Success = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignControls")
        End Try
        Return Success
    End Function

    Private Function InitializeGrds() As Boolean
        Dim Success As Boolean = False
        Try
            ' Indexes must match the 7 columns set below; captions, widths and editors are all
            ' addressed through them.
            With flxEcols
                .SrNo = 0
                .MainAccount = 1
                .MainAcAddress = 2
                .GroupAccount = 3
                .MainAcID = 4
                .GroupAcID = 5
                .OldGpID = 6
            End With

            With flx_Entry

                ' Basics
                .BorderStyle = BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
                ' No adding or deleting rows, so grid rows always line up with the loaded data
                ' rows that the save loops walk.
                .AllowAddNew = False

                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.SingleColumn
                .KeyActionEnter = KeyActionEnum.MoveDown

                .SelectionMode = SelectionModeEnum.Row
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = ScrollFlags.ScrollByRowColumn

                ' Set Rows and Columns
                .Rows.Count = 1
                ' Only the caption row remains until LoadExistedAccounts adds the data rows.
                .Rows.Fixed = 1

                .Cols.Count = 7
                .Cols.Fixed = 1

                .Rows.MinSize = 21

                ' Define Captions
                .Item(0, flxEcols.SrNo) = "Sr.No"
                .Item(0, flxEcols.MainAccount) = "Account"
                .Item(0, flxEcols.MainAcAddress) = "Address"
                .Item(0, flxEcols.GroupAccount) = "Party Account Group"
                .Item(0, flxEcols.MainAcID) = "MinAcID"
                .Item(0, flxEcols.GroupAcID) = "GpAcID"
                .Item(0, flxEcols.OldGpID) = "OldGpID"
                .Cols(flxEcols.SrNo).Width = 50
                ' Width tiers: 800–999, then 1024–1099; every other width, including 1000–1023 and
                ' below 800, gets the widest set. At 1024 the visible columns total 50+230+230+469
                ' = 979.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxEcols.MainAccount).Width = 200
                    .Cols(flxEcols.GroupAccount).Width = 200
                    .Cols(flxEcols.MainAcAddress).Width = 305
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxEcols.MainAccount).Width = 230
                    .Cols(flxEcols.GroupAccount).Width = 230
                    .Cols(flxEcols.MainAcAddress).Width = 469
                Else
                    .Cols(flxEcols.MainAccount).Width = 320
                    .Cols(flxEcols.GroupAccount).Width = 320
                    .Cols(flxEcols.MainAcAddress).Width = 631
                End If

                ' Hide columns
                .Cols(flxEcols.MainAcID).Visible = False
                .Cols(flxEcols.GroupAcID).Visible = False
                .Cols(flxEcols.OldGpID).Visible = False

                ' Editor
                .Cols(flxEcols.GroupAccount).Editor = Me.cmb_GpAccount

                ' Success
                Success = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrds")
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Runs at startup and on F5. It resets the grid to its caption row, adds one row per data row,
    ''' and rebuilds the combo from the same accounts, so any listed account can be chosen as any
    ''' row's group. Unsaved edits are discarded.
    ''' </summary>
    Private Function LoadExistedAccounts() As Boolean
        Dim Success As Boolean = False
        Dim GroupDRow As DataRow
        Dim Increment As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            Call ShowProcess(True, "Refreshing Accounts...")

            AcGrpDSet.Clear()
            AcGrpDSet = Services.GetPartyAccountGroups(_CompanyID, conn)
            With flx_Entry
                ' With no rows, a message is shown and the function returns False. At startup this
                ' keeps the form hidden; on F5 the previous grid rows stay.
                If AcGrpDSet.Tables(0).Rows.Count > 0 Then
                    .Rows.Count = 1
                    ' Redraw is suspended so the grid does not repaint once per added row.
                    .Redraw = False

                    Me.cmb_GpAccount.BeginUpdate()
                    Me.cmb_GpAccount.Items.Clear()
                    For Each GroupDRow In AcGrpDSet.Tables(0).Rows
                        .Rows.Add()
                        Increment += 1
                        ' Serial numbers below 10 are zero-padded: row 7 shows "07" and row 12
                        ' shows 12.
                        .Item(Increment, flxEcols.SrNo) = IIf(Increment < 10, "0" & Increment, Increment)
                        .Item(Increment, flxEcols.MainAccount) = GroupDRow("MainAcName")
                        .Item(Increment, flxEcols.MainAcAddress) = IIf(IsDBNull(GroupDRow("Address")), "", GroupDRow("Address"))
                        .Item(Increment, flxEcols.MainAcID) = GroupDRow("MainAcTransID")
                        ' A NULL group is stored as 0, so the loaded value can still be compared
                        ' when saving.
                        .Item(Increment, flxEcols.OldGpID) = IIf(IsDBNull(GroupDRow("MinAcGup")), 0, GroupDRow("MinAcGup"))
                        cmb_GpAccount.Items.Add(New ItemData2(GroupDRow("MainAcName").ToString().Trim(), GroupDRow("MainAcTransID")))
                        If Not IsDBNull(GroupDRow("MinAcGup")) Then
                            ' Fills the group name and GroupAcID only when the account already has
                            ' a group; otherwise those cells stay empty.
                            Call SearchGroupAccount(GroupDRow("MinAcGup"), Increment)
                        End If  ' If Not IsDBNull(GroupDRow("MinAcGup")) 
                    Next
                    Me.cmb_GpAccount.EndUpdate()
                    cmb_GpAccount.AutoCompleteSource = AutoCompleteSource.ListItems
                    cmb_GpAccount.AutoCompleteMode = AutoCompleteMode.SuggestAppend

                    .Redraw = True
                    ' Puts the cursor in the only editable column.
                    .Col = flxEcols.GroupAccount

                    'Success
                    Success = True
                Else
                    MessageBox.Show("There is no Account reference found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedAccounts")
        Finally
            GroupDRow = Nothing
            Call ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Builds a filter such as "MainAcTransID=15", and the first matching row supplies the group's
    ''' name and Id. With no match, the row's group cells are left unchanged.
    ''' </summary>
    Private Sub SearchGroupAccount(MainAcGpID As Integer, mRow As Integer)
        Dim TheData() As Data.DataRow
        Dim TheDataTable As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor

            TheDataTable = AcGrpDSet.Tables(0)
            TheData = TheDataTable.Select("MainAcTransID=" & MainAcGpID)

            If TheData.Length > 0 Then

                With Me.flx_Entry
                    .Item(mRow, flxEcols.GroupAccount) = TheData(0)("MainAcName")
                    .Item(mRow, flxEcols.GroupAcID) = TheData(0)("MainAcTransID")
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SearchGroupAccount")
        Finally
            TheDataTable.Dispose()
            TheData = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Styles "Error" and "Default" come from the grid's style collection. An invalid name turns
    ''' columns 0–3 of the row red and sets GroupAcID to -1, so UpdateData skips the row; the cursor
    ''' then moves up one row. A valid name turns the row black and resolves the Id.
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(sender As Object, e As RowColEventArgs) Handles flx_Entry.AfterEdit
        Dim ErrStyle As CellStyle = Me.flx_Entry.Styles.Add("Error")
        Dim NoErrStyle As CellStyle = Me.flx_Entry.Styles.Add("Default")
        Dim mCellRange As CellRange

        ErrStyle.ForeColor = Color.Red
        NoErrStyle.ForeColor = Color.Black

        If e.Col = flxEcols.GroupAccount Then
            If Not SeachAccount(Me.cmb_GpAccount.Text) Then
                mCellRange = flx_Entry.GetCellRange(e.Row, flxEcols.SrNo, e.Row, flxEcols.GroupAccount)
                mCellRange.Style = ErrStyle
                MessageBox.Show("Invalid account reference. Specified reference does not exist." & vbNewLine & "Refer only from the listed accounts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                flx_Entry.Item(e.Row, flxEcols.GroupAcID) = -1
                flx_Entry.Row = e.Row - 1
            Else
                mCellRange = Me.flx_Entry.GetCellRange(e.Row, flxEcols.SrNo, e.Row, flxEcols.GroupAccount)
                mCellRange.Style = NoErrStyle
                ' GroupAcID takes the Id of the picked account, or of the listed account whose
                ' name matches the typed text (accounts of two companies may share a name).
                Dim GpIndex As Integer = cmb_GpAccount.SelectedIndex
                ' SelectedIndex can be stale when the user picks one entry and then types a
                ' different name, so the picked entry is used only if its text matches the trimmed
                ' typed text, ignoring case. Otherwise the first exact name match is used.
                ' SeachAccount has just confirmed that such a name is listed.
                If GpIndex < 0 OrElse String.Compare(cmb_GpAccount.Items(GpIndex).ToString(), cmb_GpAccount.Text.Trim(), True) <> 0 Then GpIndex = cmb_GpAccount.FindStringExact(cmb_GpAccount.Text.Trim())
                flx_Entry.Item(e.Row, flxEcols.GroupAcID) = DirectCast(cmb_GpAccount.Items(GpIndex), ItemData2).Id
                ' After the last row is edited, focus moves to Save.
                If flx_Entry.Row = flx_Entry.Rows.Count - 1 Then
                    Call btn_Save.Focus()
                End If
            End If  'If Not SeachAccount(Me.cmb_GpAccount.Text)
        End If  ' If e.Col = .GroupAccount
        ErrStyle = Nothing
        NoErrStyle = Nothing
        mCellRange = Nothing
    End Sub

    ''' <summary>
    ''' Editing in any other column is cancelled and the cursor snaps back, so only the group column
    ''' can change.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flx_Entry.BeforeEdit
        If Not e.Col = flxEcols.GroupAccount Then
            e.Cancel = True
            flx_Entry.Col = flxEcols.GroupAccount
        End If
    End Sub

    ''' <summary>
    ''' Walks data rows 1..Count-1, skipping rows marked -1 and rows whose group equals the loaded
    ''' one. For example, a row loaded with 12 and changed to 15 is saved, while one changed back to
    ''' 12 is skipped. The return value is True whenever no row failed, including when nothing
    ''' changed.
    ''' </summary>
    Private Function UpdateData(Optional Ctrl_S_Call As Boolean = False) As Boolean
        Dim Success As Boolean = False
        Dim Failed As Boolean = False

        Cursor = Cursors.WaitCursor
        With Me.flx_Entry
            btn_Save.Enabled = False
            For Rows = 1 To .Rows.Count - 1
                If .Item(Rows, flxEcols.GroupAcID) <> -1 Then
                    If .Item(Rows, flxEcols.GroupAcID) <> .Item(Rows, flxEcols.OldGpID) Then
                        ' Success stays False once any row fails. If no row has
                        ' changed, it stays False and no confirmation appears.
                        If Not UpdateMasterGroups(Rows) Then Failed = True
                        Success = Not Failed
                    End If

                End If ' If .Item(Rows, .GroupID) ...
            Next
            If Success Then
                If Not Ctrl_S_Call Then
                    ShowProcess(False, "")
                    MessageBox.Show("Party Account Groups have been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ShowProcess(True, "Item(s) Saved.")
                    ' The timer's first tick hides the overlay again.
                    tmr_Save.Enabled = True
                End If
            Else
                ShowProcess(False, "")
            End If
            btn_Save.Enabled = True
        End With
        Cursor = Cursors.Default
        Return Not Failed
    End Function
    ''' <summary>
    ''' Calls the stored procedure with the account Id as pTrnasID. In restore mode, pAcGrpID is the
    ''' account's own Id instead of the chosen group. Returns False after reporting any exception.
    ''' </summary>
    Private Function UpdateMasterGroups(mRow As Integer, Optional Restore As Boolean = False) As Boolean
        Dim Success As Boolean = False
        Try
            Call ShowProcess(True, "Updating Master : " & flx_Entry.Item(mRow, flxEcols.MainAccount))

            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("Update_AccountMaster_Group", conn)
                cmd.CommandType = Data.CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", flx_Entry.Item(mRow, flxEcols.MainAcID))
                If Not Restore Then
                    cmd.Parameters.AddWithValue("pAcGrpID", flx_Entry.Item(mRow, flxEcols.GroupAcID))
                Else
                    cmd.Parameters.AddWithValue("pAcGrpID", flx_Entry.Item(mRow, flxEcols.MainAcID))
                End If
                cmd.ExecuteNonQuery()
                Success = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateMasterGroups")
        Finally

        End Try
        Return Success
    End Function

    Private Sub cmb_GpAccount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_GpAccount.SelectedIndexChanged
        ' A cleared selection gives index -1, which must not be used to index Items.
        If cmb_GpAccount.SelectedIndex < 0 Then Exit Sub
        Dim Locacc As ItemData2 = DirectCast(cmb_GpAccount.Items(cmb_GpAccount.SelectedIndex), ItemData2)
        ' Tag holds the picked account's Id.
        cmb_GpAccount.Tag = Locacc.Id
    End Sub

    Private Sub flx_Entry_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_Entry.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' Reloads from the database and replaces the grid contents, including any unsaved
            ' choices.
            Call LoadExistedAccounts()
        End If
        If e.KeyCode = Keys.Escape Then
            Call btn_Save.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Linear, case-insensitive scan of the combo items with both sides trimmed, so " abc ltd "
    ''' matches "ABC LTD".
    ''' </summary>
    Private Function SeachAccount(ByVal AccountName As String) As Boolean
        Dim Success As Boolean = False
        Try
            Cursor = Cursors.WaitCursor

            ShowProcess(True, "Searching Account...")
            With Me.cmb_GpAccount
                For Rows = 0 To .Items.Count - 1
                    If .Items.Item(Rows).ToString().Trim().ToUpper = AccountName.Trim().ToUpper Then
                        Success = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SeachAccount")
        Finally
            Call ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
        Return Success
    End Function

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' The form closes unless a row failed to save.
        Dim Returnd As Boolean = UpdateData()
        If Returnd Then Me.Close()
    End Sub

    Private Sub tmr_Save_Tick(sender As Object, e As EventArgs) Handles tmr_Save.Tick
        ' Disabling on the first tick makes the timer fire only once per save.
        tmr_Save.Enabled = False
        Call ShowProcess(False)
    End Sub

    ''' <summary>
    ''' The form closes after the restore attempt whatever RestoreData returns.
    ''' </summary>
    Private Sub btn_Restore_Click(sender As Object, e As EventArgs) Handles btn_Restore.Click
        If MessageBox.Show("Restore restores all your Party Account Group to default Account." & vbCrLf & "Are you sure you want to restore?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Call RestoreData()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every row whose group differs from its own account Id, including rows marked -1. For
    ''' example, MainAcID 20 with GroupAcID 15 is sent with pAcGrpID 20. Both buttons stay disabled
    ''' during the loop.
    ''' </summary>
    Private Function RestoreData() As Boolean
        Dim Success As Boolean = False

        Cursor = Cursors.WaitCursor
        With Me.flx_Entry
            btn_Save.Enabled = False
            btn_Restore.Enabled = False
            For Rows = 1 To .Rows.Count - 1
                If .Item(Rows, flxEcols.MainAcID) <> .Item(Rows, flxEcols.GroupAcID) Then
                    Success = UpdateMasterGroups(Rows, True)
                End If ' If .Item(Rows, .GroupID) ...
            Next
            If Success Then
                MessageBox.Show("Party Account Groups have been restored successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            btn_Save.Enabled = True
            btn_Restore.Enabled = True
        End With
        Cursor = Cursors.Default
        Return Success
    End Function
End Class
