' Maintains the transportermaster table through a form with a grid tab and a merge tab. In FLX
' each row is one transporter, followed by a blank entry row. In FLX_MER_GRD several transporters
' can be checked and folded into one. The constructor opens one MySQL connection that every query
' then shares, and CloseMe closes it when the form goes. XShow sets up the grids and loads them
' through LoadTransporter, which TXT_SEARCH also calls to narrow both grids by name prefix.
' Editing flows column by column through FLX_AfterEdit into ValidateData and then Save; a hidden
' saveflg column records whether a row passed validation, and delete and merge write to the table
' and then reload.
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

Public Class xtraTransport

#Region "Variable Decleration"

#Region "Flexgrid Column Decleraion"

    ''' <summary>
    ''' Column indices for FLX, set in InitializeCtrls. id holds the stored TrnasID, which is 0 for
    ''' a row not yet inserted. saveflg is 1 when the row last passed validation or came from the
    ''' table and 0 otherwise; AddNew and Save both check it.
    ''' </summary>
    Private Structure fcols
        Dim srno As Integer
        Dim transport As Integer
        Dim gstin As Integer
        Dim phone As Integer
        Dim id As Integer
        Dim saveflg As Integer
    End Structure

#End Region

    ''' <summary>
    ''' Filled once in InitializeCtrls; every FLX cell access goes through these indices.
    ''' </summary>
    Dim _FlxCol As fcols

#Region "Flexgrid Column Decleraion - Merger"

    ''' <summary>
    ''' Column indices for FLX_MER_GRD, whose data rows match FLX row for row. sel holds the check
    ''' box that marks a transporter for merging, and id holds its TrnasID.
    ''' </summary>
    Private Structure flxmCol
        Dim srno As Integer
        Dim sel As Integer
        Dim transport As Integer
        Dim id As Integer
    End Structure

#End Region

    Dim _flxmCol As flxmCol
    Dim _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The one connection opened by the constructor. ValidateData, Save, Delete, LoadTransporter
    ''' and MergeTransporter all run their queries on it, and CloseMe closes it.
    ''' </summary>
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection

#End Region

    Sub New(ByVal databasename As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

        ' If the open fails, the form disposes itself through CloseMe, so XShow's IsDisposed check
        ' then returns without showing anything.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' InitializeCtrls sets the column indices and loads the rows, ending with the blank entry row,
    ''' before the form is shown. Focus moves to that row after Show, in the now-visible grid.
    ''' </summary>
    Public Sub XShow(ByVal parant As System.Windows.Forms.Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Transporter"
        InitializeCtrls()
        Me.Show(parant)
        ' Rows.Count is 1 only if loading left just the header row, as when the load failed; then
        ' AddNew creates the first entry row.
        If FLX.Rows.Count = 1 Then
            AddNew()
        Else
            FLX.Row = FLX.Rows.Count - 1
            FLX.Col = _FlxCol.transport
            FLX.Focus()
        End If
    End Sub

    Private Sub InitializeCtrls()
        Dim Cols As Integer = 0
        Try
            _Services.SetFlexGridAppearance(Me)
            ' Delete stays off until the cursor lands on a stored row, see FLX_AfterRowColChange.
            BTN_DELETE.Enabled = False

            '*** Initialize Variable (FlexGrid Column AutoNumber)
            With _FlxCol
                .srno = 0
                .transport = 1
                .gstin = 2
                .phone = 3
                .id = 4
                .saveflg = 5
            End With

            With _flxmCol
                .srno = 0
                .sel = 1
                .transport = 2
                .id = 3
            End With

            With FLX_MER_GRD
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1
                .Cols(_flxmCol.srno).Caption = "SrNo"
                .Cols(_flxmCol.sel).Caption = "SEL"
                .Cols(_flxmCol.transport).Caption = "Transporter"
                .Cols(_flxmCol.id).Caption = "ID"

                .Cols(_flxmCol.srno).Width = 45
                .Cols(_flxmCol.sel).Width = 40
                .Cols(_flxmCol.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                .Cols(_flxmCol.transport).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_flxmCol.id).Visible = False

                ' The transporter column takes whatever width remains. The merge grid's visible
                ' other columns are srno 45 and sel 40, so in a grid 500 wide the name column gets
                ' 500 - 85 - 20 = 395.
                For iCntr As Integer = 0 To .Cols.Count - 1
                    If .Cols(iCntr).Visible = True Then
                        If iCntr <> _flxmCol.transport Then Cols = Cols + .Cols(iCntr).Width
                    End If
                Next

                .Cols(_flxmCol.transport).Width = .Width - Cols - 20
            End With

            Cols = 0
            '*** End
            With FLX
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 6 : .Cols.Fixed = 1
                .Cols(_FlxCol.srno).Caption = "SRNO"
                .Cols(_FlxCol.transport).Caption = "TRANSPORTER"
                .Cols(_FlxCol.gstin).Caption = "GSTIN"
                .Cols(_FlxCol.phone).Caption = "PHONE"
                .Cols(_FlxCol.id).Caption = "ID"
                .Cols(_FlxCol.saveflg).Caption = "saveflg"

                .Cols(_FlxCol.srno).Width = 45
                .Cols(_FlxCol.gstin).Width = 120
                .Cols(_FlxCol.phone).Width = 120
                .Cols(_FlxCol.id).Visible = False
                .Cols(_FlxCol.saveflg).Visible = False

                .Cols(_FlxCol.transport).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_FlxCol.gstin).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_FlxCol.phone).StyleNew.TextAlign = TextAlignEnum.RightCenter
                ' Typed as Long with format "0", so the phone is kept as a number and shown as
                ' plain digits.
                .Cols(_FlxCol.phone).StyleNew.DataType = GetType(Long)
                .Cols(_FlxCol.phone).StyleNew.Format = "0"

                '*** Set Transport column width as per available size (entended screen to accomodate all items)
                For iCntr As Integer = 0 To .Cols.Count - 1
                    If .Cols(iCntr).Visible = True Then
                        If iCntr <> _FlxCol.transport Then Cols = Cols + .Cols(iCntr).Width
                    End If
                Next

                ' Hidden id and saveflg are skipped, so the sum is 45 + 120 + 120 = 285 and the
                ' name column gets Width - 305.
                .Cols(_FlxCol.transport).Width = (.Width - Cols) - 20
                '*** End
            End With

            '*** Load Transportt to the grid
            LoadTransporter()
            '*** End

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor when the connection fails and from FormClosing. The connection
    ''' is closed in Finally, so that happens even if Dispose throws. The state check lets a second
    ''' call pass without closing again.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub frmsSalesMan_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends an entry row only when FLX has just its header or the last row's saveflg is 1, so at
    ''' most one unvalidated row sits at the end. The new row takes its srno from its index, so row
    ''' 7 shows "007". It gets id 0 so that Save inserts it, and saveflg 0 so it cannot be saved
    ''' before ValidateData passes.
    ''' </summary>
    Private Sub AddNew()
        Dim iRow As Integer = 0

        Try
            If FLX.Rows.Count = 1 Then
                iRow = FLX.Rows.Add.Index
                FLX.Item(iRow, _FlxCol.srno) = iRow.ToString("000")
                FLX.Item(iRow, _FlxCol.id) = 0
                FLX.Item(iRow, _FlxCol.saveflg) = 0

                FLX.Row = iRow
                FLX.Col = _FlxCol.transport

                ' A new row has no stored id, so there is nothing to delete.
                BTN_DELETE.Enabled = False
            Else
                If Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
                    iRow = FLX.Rows.Add.Index
                    FLX.Item(iRow, _FlxCol.srno) = iRow.ToString("000")
                    FLX.Item(iRow, _FlxCol.id) = 0
                    FLX.Item(iRow, _FlxCol.saveflg) = 0

                    FLX.Row = iRow
                    FLX.Col = _FlxCol.transport

                    BTN_DELETE.Enabled = False
                Else
                    ' This is also the outcome right after LoadTransporter, whose blank last row
                    ' has saveflg 0.
                    DevExpress.XtraEditors.XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            FLX.Focus()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddNew]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Drives entry left to right. A name is checked for blanks and duplicates before moving to
    ''' GSTIN, GSTIN is taken unchecked, and the phone edit triggers the save.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _FlxCol.transport Then
            If ValidateData(e.Row, e.Col, True) = True Then
                FLX.Row = e.Row : FLX.Col = _FlxCol.gstin
            End If
        ElseIf e.Col = _FlxCol.gstin Then
            FLX.Row = e.Row : FLX.Col = _FlxCol.phone
        ElseIf e.Col = _FlxCol.phone Then
            ' AndAlso stops at a blank phone, leaving saveflg 0. Otherwise the name is checked
            ' again, and being the later call, its result sets the saveflg that Save reads.
            If ValidateData(e.Row, e.Col, False) = True AndAlso ValidateData(e.Row, _FlxCol.transport, True) = True Then
                If Save(e.Row) = True Then
                    ' After saving a middle row the cursor steps down. After saving the last row,
                    ' AddNew appends a new entry row, which it allows because saveflg is now 1.
                    If e.Row <> (FLX.Rows.Count - 1) Then
                        FLX.Row = e.Row + 1 : FLX.Col = _FlxCol.transport
                        FLX.Focus()
                    Else
                        AddNew()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FLX_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX.AfterRowColChange
        ' Row 0 is the header; moving there leaves Delete as it was.
        If e.NewRange.r1 > 0 Then
            ' Only rows with a stored id above 0 can be deleted, so the blank entry row and
            ' unsaved rows disable the button.
            BTN_DELETE.Enabled = Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0
        End If
    End Sub

    ''' <summary>
    ''' Trims and upper-cases the cell and compares it with the same column in every other grid row,
    ''' and a name also with the stored ones, which the search may have filtered. Returns True
    ''' only when the value is non-blank and unique. Each call overwrites the row's saveflg: 0 on
    ''' failure, 1 on success.
    ''' </summary>
    Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
        Dim bValue As Boolean = False

        Try
            Dim vData As Object

            With FLX
                ' The other rows are trimmed and upper-cased the same way in the scan below, so
                ' "abc " and "ABC" count as the same name.
                vData = .GetDataDisplay(iRow, iCol).Trim.ToUpper

                '*** Check for blank or invalid data
                If vData.ToString.Length = 0 Then
                    .Item(iRow, _FlxCol.saveflg) = 0
                    DevExpress.XtraEditors.XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                Else
                    .Item(iRow, _FlxCol.saveflg) = 1
                    bValue = True
                End If

                '*** Check For Duplicate Item if required
                If bCheckDuplicate = True Then
                    ' The scan includes the blank entry row, which never matches because vData is
                    ' non-blank by this point.
                    For i As Integer = 1 To .Rows.Count - 1
                        If i <> iRow Then
                            If .GetDataDisplay(i, iCol).Trim.ToUpper = vData Then
                                bValue = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & vData.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            End If
                        End If
                    Next
                    If bValue = True AndAlso iCol = _FlxCol.transport Then
                        ' Passing the row's own id excludes its stored record, so re-saving id 5
                        ' under its unchanged name passes, while a new row sends id 0 and is
                        ' compared with every stored name. Only the name column reaches this
                        ' query, and only after the grid scan found no clash.
                        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("select count(*) from transportermaster where (trnsname=@name) and (trnasid<>@id);", _CONN)
                            cmd.Parameters.AddWithValue("@name", vData.ToString)
                            cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
                            If CInt(cmd.ExecuteScalar()) > 0 Then
                                bValue = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & vData.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End Using
                    End If
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bValue
    End Function

    ''' <summary>
    ''' Ctrl+S on the first tab also arrives here. The result is not acted on, since Save shows its
    ''' own messages.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Save(FLX.Row) = True Then
        End If
    End Sub

    ''' <summary>
    ''' Writes one FLX row to transportermaster and returns True when ExecuteQuery reports success.
    ''' It refuses rows whose saveflg is not 1, so a row must pass ValidateData or come from the
    ''' table first. Name and GSTIN are trimmed and upper-cased, and every value goes through
    ''' MySqlHelper.EscapeString before being placed in quotes.
    ''' </summary>
    Private Function Save(ByVal iRow As Integer) As Boolean
        Dim bValue As Boolean = False
        Dim sSQL As String = ""
        Dim lValue As Long = 0

        Try
            Cursor = Cursors.WaitCursor

            With FLX
                '*** Check If Item is ready to save
                If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
                    lValue = Val(.GetDataDisplay(iRow, _FlxCol.id))
                    '*** Get Max No if new entry
                    If lValue = 0 Then
                        lValue = _Services.GetMaxNo("transportermaster", "TrnasID", "", _CONN)

                        sSQL = "insert into transportermaster (trnasid,trnsname,gstin,trnsphone) values (" & lValue & ",'" & _
                                                                                                 MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.transport).Trim.ToUpper) & "','" & _
                                                                                                 MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.gstin).Trim.ToUpper) & "','" & _
                                                                                                 MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.phone)) & "'); commit;"
                    Else '*** Update Query if edit mode
                        sSQL = "update transportermaster set trnsname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.transport).Trim.ToUpper) & "'," & _
                                                           "gstin='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.gstin).Trim.ToUpper) & "'," & _
                                                           "trnsphone='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.phone).Trim) & "' " & _
                               "where (trnasid=" & lValue & "); commit;"
                    End If

                    bValue = _Services.ExecuteQuery(sSQL, True, _CONN)

                    '*** If data saved successfully then set the id to grid
                    If bValue = True Then
                        ' Storing the id makes the next save of this row an update, and lets
                        ' Delete act on it once the cursor moves.
                        .Item(iRow, _FlxCol.id) = lValue
                    End If

                    ' DoEvents lets pending window messages run before the cursor is reset.
                    System.Windows.Forms.Application.DoEvents()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FLX.Focus()
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Save]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try

        Return bValue
    End Function

    ''' <summary>
    ''' Ctrl+Delete on the first tab also arrives here. After a delete the list reloads without
    ''' search text, so all transporters show even if TXT_SEARCH still holds a filter.
    ''' </summary>
    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If Delete(FLX.Row) = True Then
            LoadTransporter()
        End If
    End Sub

    ''' <summary>
    ''' Deletes only stored rows with an id above 0, and only after Yes, which is the default
    ''' button. Returns False on No, on an unsaved row, or on failure.
    ''' </summary>
    Private Function Delete(ByVal iRow As Integer) As Boolean
        Dim bValue As Boolean = False
        Dim sSQL As String = ""
        Dim lValue As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))

        Try
            '*** Check if data ready for delete
            If lValue > 0 Then
                If MessageBox.Show("Are you sure you want to delete this Transporter?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    sSQL = "delete from transportermaster where (TrnasID=" & lValue & "); commit;"
                    bValue = _Services.ExecuteQuery(sSQL, True, _CONN)
                End If
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bValue
    End Function

    ''' <summary>
    ''' Rebuilds both grids from one prefix search on the name, e.g. "AB" matches names starting
    ''' with AB. Row i in FLX and row i in FLX_MER_GRD always refer to the same transporter. Row
    ''' counts are the result count plus one for the header row, and FLX gets a blank entry row
    ''' at the end. Any unsaved grid row and all merge checks are discarded.
    ''' </summary>
    Private Sub LoadTransporter(Optional ByVal sSearchText As String = "")
        Dim SQLStr As String = ""
        Dim dtTemp As New DataTable
        Dim iRow As Integer = 0

        Try
            Cursor = Cursors.WaitCursor
            ' The escaped search text is followed by %, so it matches as a prefix, and the empty
            ' default lists every transporter.
            SQLStr = "select * from transportermaster where (TrnsName like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sSearchText) & "%') order by TrnsName;"
            dtTemp = _Services.ExecuteQuery(SQLStr, _CONN).Tables(0)

            '*** Load Data into flex grid
            With FLX
                .BeginUpdate()
                .Rows.Count = dtTemp.Rows.Count + 1
                FLX_MER_GRD.BeginUpdate()
                ' Header, one row per result and the blank entry row. For example, 3 matches give
                ' FLX rows 0 to 4 and FLX_MER_GRD rows 0 to 3.
                .Rows.Count = dtTemp.Rows.Count + 2
                FLX_MER_GRD.Rows.Count = dtTemp.Rows.Count + 1

                For Each dRows As DataRow In dtTemp.Rows
                    iRow = iRow + 1

                    .Item(iRow, _FlxCol.srno) = iRow.ToString("000")
                    .Item(iRow, _FlxCol.transport) = dRows("TrnsName")
                    .Item(iRow, _FlxCol.gstin) = dRows("GSTIN")
                    .Item(iRow, _FlxCol.phone) = dRows("TrnsPhone")
                    .Item(iRow, _FlxCol.id) = Val(dRows("TrnasID"))
                    ' Rows from the table count as valid, so they can be saved again without
                    ' re-entering a cell.
                    .Item(iRow, _FlxCol.saveflg) = 1

                    FLX_MER_GRD.Item(iRow, _flxmCol.srno) = iRow.ToString("000")
                    ' Every check is reset here, so merge selections never survive a reload.
                    FLX_MER_GRD.SetCellCheck(iRow, _flxmCol.sel, CheckEnum.Unchecked)
                    FLX_MER_GRD.Item(iRow, _flxmCol.transport) = dRows("TrnsName")
                    FLX_MER_GRD.Item(iRow, _flxmCol.id) = Val(dRows("TrnasID"))
                Next
                ' The blank row may be one that held a longer list before this load.
                .Clear(C1.Win.C1FlexGrid.ClearFlags.Content, .Rows.Count - 1, 0, .Rows.Count - 1, .Cols.Count - 1)
                ' The entry row continues the numbering, so with 3 results it shows "004".
                .Item(.Rows.Count - 1, _FlxCol.srno) = (.Rows.Count - 1).ToString("000")
                .Item(.Rows.Count - 1, _FlxCol.id) = 0
                .Item(.Rows.Count - 1, _FlxCol.saveflg) = 0

                .EndUpdate()
                FLX_MER_GRD.EndUpdate()
            End With

            ' With all checks cleared, this turns Merge off.
            BTN_MERGE.Enabled = IsAnyItemSelected()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadTransporter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even when the query fails, and the cursor is restored here too.
            dtTemp.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes and Ctrl+F goes to search on any tab. Ctrl+S and Ctrl+Delete act only on tab 0,
    ''' and Ctrl+M only on the other tab pages. Modifiers must match exactly, so Ctrl+Shift+S does
    ''' nothing.
    ''' </summary>
    Private Sub frmsSalesMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick() '*** Close
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F Then TXT_SEARCH.Focus()

        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick() '*** Save
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then BTN_DELETE.PerformClick() '*** Delete
        Else

            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.M Then BTN_MERGE.PerformClick() '*** Merge/Rename data
        End If
    End Sub

    ''' <summary>
    ''' Selecting all on entry means the next keystroke replaces the old search instead of extending
    ''' it.
    ''' </summary>
    Private Sub TXT_SEARCH_Enter(sender As Object, e As EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
        TXT_SEARCH.SelectAll()
    End Sub

    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        ' Each keystroke reloads both grids, discarding unsaved grid edits and merge checks.
        LoadTransporter(TXT_SEARCH.Text)
    End Sub

    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        ' Up and Down move the FLX row while focus stays in the search box, within rows 1 to the
        ' last. At either end e.Handled stays False, so the key reaches the text box.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
            If FLX.Row < (FLX.Rows.Count - 1) Then
                FLX.Row = FLX.Row + 1
                e.Handled = True
            End If
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
            If FLX.Row > 1 Then
                FLX.Row = FLX.Row - 1
                e.Handled = True
            End If
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            FLX.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Merge needs both a non-blank new name in TXT_TRANSP_NAME and at least one checked row; the
    ''' scan stops at the first check. One checked row is enough, which merges a transporter into
    ''' itself and so just renames it.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        Dim bValue As Boolean = False

        Try
            With FLX_MER_GRD
                If TXT_TRANSP_NAME.Text.Trim.Length > 0 Then
                    For iCntr As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(iCntr, _flxmCol.sel) = CheckEnum.Checked Then
                            bValue = True
                            Exit For
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyItemSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bValue
    End Function

    Private Sub FLX_MER_GRD_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_MER_GRD.AfterEdit
        If e.Col = _flxmCol.sel Then
            BTN_MERGE.Enabled = IsAnyItemSelected()
        End If
    End Sub

    ''' <summary>
    ''' Handles TXT_TRANSP_NAME, so the Merge button follows the new name as it is typed.
    ''' </summary>
    Private Sub TXT_BANK_NAME_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_TRANSP_NAME.EditValueChanged
        BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub

    Private Sub BTN_MERGE_Click(sender As Object, e As EventArgs) Handles BTN_MERGE.Click
        ' The confirmation defaults to No.
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to merge the selected transporters?", My.Application.Info.Title & " - Confirm Merge", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If MergeTransporter() = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Transporters have been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing the name and reloading leave Merge disabled and every check cleared.
                TXT_TRANSP_NAME.Text = ""
                LoadTransporter()

                TAB_CTRL.SelectedTabPageIndex = 0 '*** Set focus to first tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Folds all checked transporters into the first checked one. With checked ids 4, 9 and 12 in
    ''' grid order, 4 keeps its record and takes the new name. Billmaster rows with TranportrCode 4,
    ''' 9 or 12 are set to '4', and 9 and 12 are deleted. Bills are moved before the rows are
    ''' deleted, and the three statements, each ending in commit, go to ExecuteQuery as one string.
    ''' </summary>
    Private Function MergeTransporter() As Boolean
        Dim bValue As Boolean = False
        Dim sSQL As String = ""
        Dim iTransporterID As Integer = GetFirstSelectedTransporters()
        Dim sTransporterID As String = GetSelectedTransporters()

        Try
            ' The new name may not be that of a transporter outside the merge.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("select count(*) from transportermaster where (trnsname=@name) and (trnasid not in (" & sTransporterID & "));", _CONN)
                ' Names held by the selected ids are allowed, so the survivor can take the name of
                ' one it absorbs.
                cmd.Parameters.AddWithValue("@name", TXT_TRANSP_NAME.Text.Trim.ToUpper)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & TXT_TRANSP_NAME.Text.Trim.ToUpper & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End Using
            sSQL = "update transportermaster set TrnsName='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_TRANSP_NAME.Text.Trim.ToUpper) & "' where (TrnasID=" & iTransporterID & "); commit; "
            sSQL = sSQL & "update billmaster set TranportrCode='" & iTransporterID & "' where (TranportrCode in (" & sTransporterID & ")); commit; "
            sSQL = sSQL & "delete from transportermaster where (TrnasID<>" & iTransporterID & ") and (TrnasID in (" & sTransporterID & ")); commit; "

            bValue = _Services.ExecuteQuery(sSQL, True, _CONN)
        Catch ex As Exception
            bValue = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[MergeTransporter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bValue
    End Function

    ''' <summary>
    ''' Returns the TrnasID of the topmost checked row in FLX_MER_GRD, or 0 when none is checked;
    ''' MergeTransporter keeps this record.
    ''' </summary>
    Private Function GetFirstSelectedTransporters() As Integer
        Dim iValue As Integer = 0

        Try
            With FLX_MER_GRD
                For iCntr As Integer = 1 To .Rows.Count - 1
                    '*** Check if the item is selected
                    If .GetCellCheck(iCntr, _flxmCol.sel) = CheckEnum.Checked Then
                        iValue = Val(.GetDataDisplay(iCntr, _flxmCol.id))
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetFirstSelectedTransporters]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return iValue
    End Function

    ''' <summary>
    ''' Joins the ids of all checked rows with commas for the IN lists in MergeTransporter, as in
    ''' "4,9,12,". The trailing comma is then dropped to give "4,9,12". With nothing checked it
    ''' returns an empty string.
    ''' </summary>
    Private Function GetSelectedTransporters() As String
        Dim sValue As String = ""

        Try
            With FLX_MER_GRD
                For iCntr As Integer = 1 To .Rows.Count - 1
                    '*** Check if the item is selected
                    If .GetCellCheck(iCntr, _flxmCol.sel) = CheckEnum.Checked Then
                        sValue = sValue & .GetDataDisplay(iCntr, _flxmCol.id) & ","
                    End If
                Next

                If sValue.Trim.Length > 0 Then
                    ' Mid is 1-based, so taking Length - 1 characters from position 1 removes only
                    ' the last comma.
                    sValue = Mid(sValue, 1, sValue.Length - 1)
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSelectedTransporters]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return sValue
    End Function

End Class
