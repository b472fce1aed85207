''' <summary>
''' A dialog that lists a company's add/less descriptions with an editable priority (show order) and
''' writes each row's priority back through a stored procedure. ShowMeNow must be called to show it:
''' it stores the company ID, creates the Fetch service and opens the MySQL connection before
''' ShowDialog, and Load and UpdateIndex depend on both. Load builds the grid columns and then fills
''' one row per record. After each priority edit, SetAutoPriority checks the value and enables or
''' disables the save button. Saving writes every data row and then closes the form, and FormClosed
''' disposes the service and closes the connection.
''' </summary>
Public Class PrioritySet
    ''' <summary>
    ''' Holds the grid's column indexes. They stay zero until SetpGrd assigns them, so nothing may
    ''' read the grid before SetpGrd has run.
    ''' </summary>
    Private Structure flxCols
        Dim SrNo As Int32
        Dim Description As Int32
        Dim Priority As Int32
        Dim TransID As Int32
    End Structure

    Dim flxCol As flxCols
    ''' <summary>
    ''' Stays 0 until ShowMeNow sets it; LoadALToGrd passes it to the description query.
    ''' </summary>
    Dim _CompanyID As Int32

    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MsgBox("An exception was encountered." & vbCrLf &
                "Please contact the Software Vendor to inform about this exception." & vbCrLf &
                "Sorry for the inconvenience." & vbCrLf & vbCrLf &
                "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf &
                ErrMsg,
                MsgBoxStyle.Critical, My.Application.Info.Title)
    End Sub

    'init
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CompanyID = 0
    End Sub
    ''' <summary>
    ''' Both stay Nothing unless ShowMeNow runs first; LoadALToGrd calls Services outside its Try
    ''' block, so a form shown any other way fails during Load.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    Dim conn As MySql.Data.MySqlClient.MySqlConnection

    Public Sub ShowMeNow(ByVal ParantFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Int32)
        _CompanyID = CompanyID
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' The connection stays open for the whole dialog and is closed in FormClosed; the form is
        ' disposed once the dialog has returned (disposing it in FormClosed breaks ShowDialog).
        Me.ShowDialog(ParantFrm)
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Row 0 is the fixed header and column 0 holds the fixed serial number. Priority is typed
    ''' Int32 so the grid converts edits to integers. TransID is hidden but kept, because
    ''' UpdateIndex sends it as each row's key.
    ''' </summary>
    Private Sub SetpGrd()
        With flxCol
            .SrNo = 0
            .Description = 1
            .Priority = 2
            .TransID = 3
        End With
        With flxPriority
            .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
            .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
            .AllowAddNew = False
            .AllowDelete = False
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            .AllowEditing = True
            .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            ' Enter is left to flxPriority_KeyPress, so the grid does not move the cursor on its
            ' own.
            .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 4
            .Cols.Fixed = 1
            .Item(0, flxCol.SrNo) = "Sr.No."
            .Item(0, flxCol.Description) = "AL Description"
            .Item(0, flxCol.Priority) = "Priority"
            .Item(0, flxCol.TransID) = "TransID"
            .Cols(flxCol.SrNo).Width = 45
            .Cols(flxCol.Description).Width = 267
            .Cols(flxCol.Priority).Width = 100
            .Cols(flxCol.TransID).Width = 50
            .Cols(flxCol.Priority).DataType = GetType(Int32)
            .Cols(flxCol.TransID).Visible = False
            .ContextMenuStrip = cntxt_Grd
        End With
    End Sub
    ''' <summary>
    ''' Clears the grid down to its header and adds one row per DataTable row, numbering from 1. Row
    ''' 7 shows "07." and row 12 shows "12.". The column names read here must match the dataset
    ''' exactly.
    ''' </summary>
    Private Sub LoadALToGrd()
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim cnt As Int32 = 0
        ds = Services.GetAddLessDescriptionInfo(_CompanyID, False, Nothing)
        dt = ds.Tables(0)
        Try
            Me.Cursor = Cursors.WaitCursor
            SetMainProcess(True, "Refreshing Data...")
            With flxPriority
                ' Redraw is off while rows are added, and the Finally block turns it back on even
                ' if loading fails.
                .Redraw = False
                .Rows.Count = 1
                For Each dr In dt.Rows
                    .Rows.Add()
                    cnt += 1
                    .Item(cnt, flxCol.SrNo) = IIf(cnt < 10, "0" & cnt, cnt) & "."
                    .Item(cnt, flxCol.Description) = dr.Item("ALDescptn")
                    .Item(cnt, flxCol.Priority) = dr.Item("ShowOrder")
                    .Item(cnt, flxCol.TransID) = dr.Item("TrnasID")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadALToGrd")
        Finally
            flxPriority.Redraw = True
            ds.Dispose()
            dt.Dispose()
            dr = Nothing
            SetMainProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Errors from disposing the service are ignored so that the Finally block still closes the
    ''' connection.
    ''' </summary>
    Private Sub PrioritySet_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Services.Dispose()
        Catch ex As Exception
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The grid must be built before it is filled, because LoadALToGrd uses the column indexes that
    ''' SetpGrd assigns.
    ''' </summary>
    Private Sub PrioritySet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Add/Less Description's Selection Priority"
        SetMainProcess(False)
        SetpGrd()
        LoadALToGrd()
    End Sub
    Private Sub SetMainProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_Process.Visible = Shows
        pnl_Process.Enabled = Shows
        lbl_ProText.Text = ProText
        ' DoEvents lets the panel and label paint before the long work that follows.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        LoadALToGrd()
    End Sub
    Private Sub flxPriority_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxPriority.AfterEdit
        ' Both branches check the value. When the edited row is not the last one, the cursor moves
        ' to the Priority cell of the next row, so editing row 3 of 5 continues at row 4.
        If e.Row = flxPriority.Rows.Count - 1 Then SetAutoPriority() Else SetAutoPriority() : flxPriority.Row = e.Row + 1 : flxPriority.Col = flxCol.Priority
    End Sub

    Private Sub flxPriority_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxPriority.BeforeEdit
        ' Only Priority stays editable: Description is blocked here, SrNo is the fixed column and
        ' TransID is hidden.
        If e.Col = flxCol.Description Then e.Cancel = True
    End Sub

    Private Sub flxPriority_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxPriority.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' Reloading resets the rows, so any priorities not yet saved are replaced by the
            ' stored ones.
            LoadALToGrd()
        End If
    End Sub
    Private Sub flxPriority_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxPriority.KeyPress
        ' Asc 13 is Enter. From Description it jumps to Priority; on the Priority cell of the last
        ' row it sends Tab.
        If Asc(e.KeyChar) = 13 Then
            If flxPriority.Col = flxCol.Description Then
                flxPriority.Col = flxCol.Priority
            ElseIf flxPriority.Col = flxCol.Priority Then
                If flxPriority.Row = flxPriority.Rows.Count - 1 Then
                    SendKeys.Send("{TAB}")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts the current row's priority only if it lies between 1 and the number of data rows.
    ''' With 5 data rows, Rows.Count is 6: 3 passes, while 0 or 6 shows the message and disables the
    ''' save button. With only the header row, nothing is checked and the button keeps its state.
    ''' </summary>
    Private Sub SetAutoPriority()
        If flxPriority.Rows.Count < 2 Then
            Exit Sub
        End If
        btn_SetPr.Enabled = True
        Dim CRow As Int32
        Dim Priority As Int32
        CRow = flxPriority.Row
        Priority = flxPriority.Item(CRow, flxCol.Priority)
        Try
            With flxPriority
                If Priority > .Rows.Count - 1 Or Priority < 1 Then
                    MessageBox.Show("Invalid Index. Index should be less than or equal to " & .Rows.Count - 1 & ".")
                    btn_SetPr.Enabled = False
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetAutoPriority")
        End Try
    End Sub
    ''' <summary>
    ''' One command is reused for every row, with its parameters cleared after each call. The result
    ''' becomes True once a row is written. With no data rows it stays False, so the save button
    ''' does nothing. If a row fails, the rows before it are already written, and the result is
    ''' False.
    ''' </summary>
    Private Function UpdateIndex() As Boolean
        Me.Cursor = Cursors.WaitCursor
        UpdateIndex = False
        Try
            SetMainProcess(True, "Updating...")
            With flxPriority
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand("Update_AddLess_ShowOrder", conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    For I As Int32 = 1 To .Rows.Count - 1
                        cmd.Parameters.AddWithValue("pTrnasID", .Item(I, flxCol.TransID))
                        cmd.Parameters.AddWithValue("pShowOrder", .Item(I, flxCol.Priority))
                        cmd.ExecuteNonQuery()
                        ' Without clearing, AddWithValue would add a second pair of parameters for
                        ' the next row.
                        cmd.Parameters.Clear()
                        UpdateIndex = True
                    Next
                End Using
            End With
        Catch ex As Exception
            UpdateIndex = False
            Exceptions(ex.Message, "UpdateIndex")
        Finally
            SetMainProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub btn_SetPr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SetPr.Click
        ' The form closes only when UpdateIndex reports success; on failure it stays open with the
        ' edits intact.
        If UpdateIndex() Then
            MessageBox.Show("Priority has been Updated successfully.", My.Application.Info.Title,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub
End Class
