' Shows a modal picker listing the account groups from acgroupmaster in a grid, grouped under
' coloured header rows by account head, with incremental search. The constructor opens the
' connection. LoadMe then lays out the columns and calls LoadGroups, which fills the rows and has
' SetTypeHeaders sort them and insert the header rows; only then is the dialog shown. Ctrl+H,
' Enter in the grid or the change button validates the row and writes the chosen name, ID and head
' code into the output fields. The caller reads these through the three properties after LoadMe
' returns.
Imports C1.Win.C1FlexGrid
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient

Public Class frmGroups
    ''' <summary>
    ''' Output fields keep their defaults of empty name and zero ID and head until a group is
    ''' confirmed.
    ''' </summary>
    Private OUT_AC_GROUP As String = ""
    Private OUT_AC_GROUP_ID As Integer = 0
    Private OUT_GROUP_HEAD As Integer = 0
    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection

    ''' <summary>
    ''' Column indexes are assigned in LoadMe, and every grid access goes through them, so
    ''' reordering columns needs a change only there.
    ''' </summary>
    Private Structure grdcol
        Dim grpname As Integer
        Dim grdphead As Integer
        Dim grdsch As Integer
        Dim grpid As Integer
    End Structure
    Private grdcols As grdcol

    ''' <summary>
    ''' The connection stays open for the life of the dialog and is closed in FormClosing, or in LoadMe when the dialog is not shown.
    ''' </summary>
    Sub New(ByVal databaseName As String)
        InitializeComponent()
        ' The Fetch service supplies the connection string and is disposed in FormClosing.
        Services = New Fetch(databaseName)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    Public Sub LoadMe(ByVal parant As Form, ByVal currentGrp As String)
        Me.Text = "Select Account Group to Change"
        With Me.grdcols
            .grpname = 0
            .grdphead = 1
            .grdsch = 2
            .grpid = 3
        End With

        With flx_grps
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = 4 : .Cols.Fixed = 0
            .Cols(Me.grdcols.grpname).Caption = "Group Name"
            .Cols(Me.grdcols.grdphead).Caption = "Group Head"
            .Cols(Me.grdcols.grdsch).Caption = "Schedule"
            .Cols(Me.grdcols.grpid).Caption = "ID"

            .Cols(Me.grdcols.grdphead).Visible = False
            .Cols(Me.grdcols.grdsch).Visible = False
            .Cols(Me.grdcols.grpid).Visible = False

            ' Sums the widths of visible columns other than the name column so the name column can
            ' take the remaining width.
            Dim grdstotal As Integer
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible Then
                    If i <> Me.grdcols.grpname Then
                        grdstotal = grdstotal + .Cols(i).Width
                    End If
                End If
            Next
            ' Only the name column is visible, so the total stays 0; a 400-pixel grid gives the
            ' name column 400 - 0 - 20 = 380.
            .Cols(Me.grdcols.grpname).Width = Me.flx_grps.Width - grdstotal - 20
        End With

        ' If nothing loads or the load fails, the dialog is never shown and the outputs stay at
        ' their defaults.
        If Me.LoadGroups = True Then
            ' Setting the text fires txt_search_TextChanged, which selects and highlights the
            ' current group before the dialog appears.
            Me.txt_search.Text = currentGrp
            Me.ShowDialog(parant)
        Else
            CONN.Close()
        End If
    End Sub
    ''' <summary>
    ''' Read by the caller after LoadMe returns; an empty value means cancel, or that no group was
    ''' chosen.
    ''' </summary>
    Public Property GetAccountGrupName() As String
        Get
            Return Me.OUT_AC_GROUP
        End Get
        Set(ByVal value As String)
            Me.OUT_AC_GROUP = value
        End Set
    End Property
    Public Property GetAccountGrupID() As Integer
        Get
            Return Me.OUT_AC_GROUP_ID
        End Get
        Set(ByVal value As Integer)
            Me.OUT_AC_GROUP_ID = value
        End Set
    End Property
    Public Property GetAccountGrupHead() As Integer
        Get
            Return Me.OUT_GROUP_HEAD
        End Get
        Set(ByVal value As Integer)
            Me.OUT_GROUP_HEAD = value
        End Set
    End Property
#Region "Private Function & SUBs"
    ''' <summary>
    ''' Returns True only when at least one group row was loaded and the header rows were built.
    ''' </summary>
    Private Function LoadGroups() As Boolean
        LoadGroups = False
        Dim strsql As String = "SELECT * FROM acgroupmaster order by `AcGpType`,AcGpName;"
        Dim dtable As New DataTable, intRow As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            Using dad As New MySqlDataAdapter(strsql, CONN)
                dad.Fill(dtable)
            End Using
            With Me.flx_grps
                If dtable.Rows.Count > 0 Then
                    ' Leaves one extra row for the fixed caption row, so data starts at row 1;
                    ' Subtotal later inserts header rows and shifts these indexes.
                    .Rows.Count = dtable.Rows.Count + 1
                    ' Drawing stays off while rows are filled and regrouped, and is turned back on
                    ' after SetTypeHeaders.
                    .Redraw = False
                    For Each drw As DataRow In dtable.Rows
                        intRow += 1
                        .Item(intRow, grdcols.grpname) = drw("AcGpName")
                        .Item(intRow, Me.grdcols.grpid) = drw("TrnasID")
                        .Item(intRow, Me.grdcols.grdsch) = drw("schedule")

                        ' Val turns the type into a number: 1 becomes trading, 2 becomes profit
                        ' and loss, and anything else, including 0 or text Val reads as 0, becomes
                        ' balance sheet.
                        Select Case Val(drw("AcGpType"))
                            Case Is = 1
                                .Item(intRow, Me.grdcols.grdphead) = "TRADING ACCOUNT"
                            Case Is = 2
                                .Item(intRow, Me.grdcols.grdphead) = "PROFIT & LOSS ACCOUNT"
                            Case Else
                                .Item(intRow, Me.grdcols.grdphead) = "BALANCE SHEET"
                        End Select
                    Next
                    SetTypeHeaders()
                    .Redraw = True
                    LoadGroups = True
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadGroups", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub SetTypeHeaders()
        Try
            With flx_grps
                ' Sorting by the head text puts groups in the order balance sheet, profit and
                ' loss, trading. This overrides the AcGpType order from the query at the top
                ' level.
                .Sort(SortFlags.Ascending, Me.grdcols.grdphead)
                .Tree.Column = Me.grdcols.grpname
                .Tree.Style = TreeStyleFlags.CompleteLeaf
                ' The Subtotal0 back colour is what btn_change_Click checks to spot header rows,
                ' so both colours must stay in step.
                With .Styles(CellStyleEnum.Subtotal0)
                    .BackColor = Color.LightSkyBlue
                    .ForeColor = Color.Black
                End With
                .SubtotalPosition = SubtotalPositionEnum.AboveData
                ' Uses no aggregate, so it only inserts a caption row above each run of equal head
                ' values, filled with that head text through "{0}".
                .Subtotal(AggregateEnum.None, 0, Me.grdcols.grdphead, Me.grdcols.grdphead, Me.grdcols.grdphead, "{0}")
                .Tree.Show(1)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - [SetTypeHeaders]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

    Private Sub frmGroups_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Services.Dispose()
        Catch ex As Exception

        Finally
            ' ConnectionState.Closed is zero, so any other state counts as open and is closed
            ' here, even when disposing the service threw.
            If CONN.State Then CONN.Close()
        End Try
    End Sub

    Private Sub frmGroups_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+H acts as the change button and F9 as cancel.
        If e.Control And e.KeyCode = Keys.H Then btn_change.PerformClick()
        If e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
    End Sub

    Private Sub frmGroups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Clears the name and ID so the caller can tell the dialog was dismissed.
        OUT_AC_GROUP = "" : OUT_AC_GROUP_ID = 0
        Me.Close()
    End Sub

    Private Sub txt_search_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_search.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' Up and Down move the grid selection while focus stays in the search box. Handled
                ' stops the caret from moving, and the selection is kept between row 1 and the
                ' last row.
                If flx_grps.Row > 1 Then flx_grps.Row = flx_grps.Row - 1
            Case Keys.Down
                e.Handled = True
                If flx_grps.Row < flx_grps.Rows.Count - 1 Then flx_grps.Row = flx_grps.Row + 1
        End Select
    End Sub
    Private Sub txt_search_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_search.TextChanged
        Dim i As Integer = 0
        Try
            With flx_grps
                For cnt As Integer = 1 To .Rows.Count - 1
                    ' Resets every row to black first so that only the current match is shown in
                    ' red.
                    .GetCellRange(cnt, grdcols.grpname, cnt, Me.grdcols.grpid).StyleNew.ForeColor = Color.Black
                Next
                ' Looks for a case-insensitive partial match in the name column from row 1 without
                ' wrapping; a result of 0 or less means no match and leaves the selection alone.
                i = .FindRow(txt_search.Text, 1, grdcols.grpname, False, False, False)
                If i > 0 Then
                    .Row = i : .TopRow = i
                    .GetCellRange(i, grdcols.grpname, i, Me.grdcols.grpid).StyleNew.ForeColor = Color.Red
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Search", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btn_change_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_change.Click
        If flx_grps.Row > 0 Then
            ' Header rows inserted by Subtotal are told apart from data rows only by the
            ' LightSkyBlue back colour.
            If flx_grps.GetCellRange(flx_grps.Row, grdcols.grpname).StyleDisplay.BackColor = Color.LightSkyBlue Then
                MessageBox.Show("Header row cann't be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.flx_grps.Focus()
            Else
                If MessageBox.Show("Are you sure you want to change the group?", My.Application.Info.Title & " - Confirm Group Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    OUT_AC_GROUP = flx_grps.GetDataDisplay(flx_grps.Row, grdcols.grpname)
                    ' The ID is read from the hidden ID column's display text.
                    OUT_AC_GROUP_ID = CInt(flx_grps.GetDataDisplay(flx_grps.Row, grdcols.grpid))

                    ' Maps the head text back to a code by its first three letters. For example,
                    ' "PROFIT & LOSS ACCOUNT" gives "PRO" and 2, and any head other than trading
                    ' or profit gives 3.
                    Select Case Mid(flx_grps.GetDataDisplay(flx_grps.Row, grdcols.grdphead), 1, 3).ToUpper
                        Case Is = "TRA"
                            OUT_GROUP_HEAD = 1
                        Case Is = "PRO"
                            OUT_GROUP_HEAD = 2
                        Case Else
                            OUT_GROUP_HEAD = 3
                    End Select
                    Me.Close()
                Else
                    ' Answering No clears the outputs and closes the dialog instead of returning
                    ' to the list.
                    btn_cancel.PerformClick()
                End If
            End If
        Else
            MessageBox.Show("There is no Account Group selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.flx_grps.Select()
        End If
    End Sub

    Private Sub btn_change_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Enter, btn_change.Enter
        ' The focused button is shown in red and goes back to black when focus leaves it.
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_change_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Leave, btn_change.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub
    Private Sub txt_ac_code_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.selectall()
    End Sub
    Private Sub txt_ac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
    Private Sub flx_grps_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flx_grps.KeyPress
        ' Enter in the grid confirms the selected row just as the change button does.
        If Asc(e.KeyChar) = Keys.Enter Then btn_change.PerformClick()
    End Sub
End Class
