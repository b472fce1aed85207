' Builds and edits named catalogues: the user picks a type in cmbType and a source in CMB_SOURCE,
' then ticks and prices rows in a C1FlexGrid filled from DESIGNMASTER or itemmaster. One
' MySqlConnection is opened in the constructor, shared by every query on the form, and closed in
' FormClosing. XShow must run after construction, because it sets up the grid columns, marks the
' form as a new catalogue through cmbCatlg.Tag = 0 and fills the catalogue list. Pressing Enter in
' cmbCatlg loads a saved catalogue: the source grid is rebuilt, its saved rows are ticked, and Tag
' takes the catalogue id. SaveData and btnDelete_Click then act on that id.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class Catlog

    ''' <summary>
    ''' Holds grid column indexes, assigned once in InializeCtrl; every grid access goes through
    ''' these fields, so the column order is set in one place.
    ''' </summary>
    Private Structure flxCol
        Public SRNO As Integer
        Public SEL As Integer
        Public DISG As Integer
        Public CODE As Integer
        Public DISGID As Integer
        Public COSTRATE As Integer
        Public RATE As Integer
    End Structure

    ''' <summary>
    ''' Index values are zero until InializeCtrl runs, so no grid code should run before XShow.
    ''' </summary>
    Private flxCols As flxCol
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and reused by every adapter and _Services call until CloseMe
    ''' closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Written into catlog.USERID on each save.
    ''' </summary>
    Private _UserID As Integer = 0

    ''' <summary>
    ''' The connection opens here, before the form is shown, so a connection failure surfaces from
    ''' New rather than from XShow.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    Public Sub XShow(ByVal parant As Form, ByVal companyid As Integer, pUser As Integer, pACYear As String)
        Me.Text = "New Catalogue"
        _UserID = pUser
        ' A Tag of 0 marks a new catalogue; SaveData treats any Val(Tag) > 0 as an existing
        ' catalogue id to replace.
        cmbCatlg.Tag = 0
        InializeCtrl()
        LoadCatlogList()
        Me.Show(parant)
    End Sub

    Private Sub InializeCtrl()
        Try
            ' Changing the index can raise CMB_SOURCE_SelectedIndexChanged, which fills the grid
            ' from the chosen source.
            CMB_SOURCE.SelectedIndex = 0
            btnDelete.Enabled = False
            'setup rows for flexgrid
            With flxCols
                ' DISGID is placed last at index 6 and hidden, so the visible columns run SRNO,
                ' SEL, DESIGN/ITEM, CODE, COST RATE, RATE.
                .SRNO = 0
                .SEL = 1
                .DISG = 2
                .CODE = 3
                .COSTRATE = 4
                .RATE = 5
                .DISGID = 6
            End With
            With flx
                ' Only the header row remains, so data rows always start at index 1, which is why
                ' every loop in this class starts at 1.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 7
                .Cols.Fixed = 1
                .Cols(flxCols.SRNO).Caption = "SRNO"
                .Cols(flxCols.SEL).Caption = "SEL"
                .Cols(flxCols.DISGID).Caption = "DSGID"
                .Cols(flxCols.COSTRATE).Caption = "COST RATE"
                .Cols(flxCols.RATE).Caption = "RATE"
                .Cols(flxCols.DISG).Caption = "DESIGN/ITEM"
                .Cols(flxCols.CODE).Caption = "CODE"
                .Cols(flxCols.SRNO).Width = 50
                .Cols(flxCols.DISG).Width = 200
                .Cols(flxCols.CODE).Width = 90
                .Cols(flxCols.COSTRATE).Width = 80
                .Cols(flxCols.COSTRATE).DataType = GetType(Double)
                .Cols(flxCols.COSTRATE).Format = "0.00"
                .Cols(flxCols.RATE).Width = 80
                .Cols(flxCols.RATE).DataType = GetType(Double)
                .Cols(flxCols.RATE).Format = "0.00"
                .Cols(flxCols.DISGID).Visible = False
                .Cols(flxCols.SEL).Width = 42
                .Cols(flxCols.SEL).DataType = GetType(Boolean)
                .Cols(flxCols.CODE).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                ' DESIGN/ITEM takes the remaining width. For example, SRNO 50, SEL 42, CODE 90,
                ' COSTRATE 80 and RATE 80 sum to 342; on an 800-pixel grid DISG gets 800 - 342 -
                ' 20 = 438. The hidden DISGID column is not counted.
                Dim NewWidth As Integer = 0
                For C As Integer = 0 To .Cols.Count - 1
                    If .Cols(C).Visible Then
                        If C <> flxCols.DISG Then NewWidth += .Cols(C).Width
                    End If
                Next
                .Cols(flxCols.DISG).Width = .Width - NewWidth - 20
            End With
            cmbType.SelectedIndex = 0
            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
        Catch ex As Exception
            XtraMessageBox.Show("[InializeCtrl]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'This sub-routine will execute on close button click
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' The button caption doubles as a mode flag: LoadCatlgData sets "Cancel [F9]", and in that
        ' mode the click returns the form to new-catalogue state instead of closing it.
        If btnClose.Text = "Close [F9]" Then
            Me.Close()
        Else
            btnClose.Text = "Close [F9]"
            btnDelete.Enabled = False
            cmbCatlg.Tag = 0
            cmbCatlg.Text = ""
            ' If chkEdit was checked, this unticks every grid row through chkEdit_CheckedChanged.
            chkEdit.Checked = False
            cmbCatlg.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs from FormClosing. Errors from disposing are swallowed, and the Finally block still
    ''' closes the shared connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub Catlog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Cleanup code execute here
        CloseMe()
    End Sub

    ''' <summary>
    ''' Fills the grid with every design whose CATTYPE equals the current cmbType text; the query is
    ''' parameterised.
    ''' </summary>
    Private Sub LoadDesign()
        Dim strSQL As String = ""
        Dim dtDesign As New DataTable
        Try
            strSQL = "SELECT * FROM DESIGNMASTER WHERE (CATTYPE=@CATTYPE);"
            Using da As New MySqlDataAdapter(strSQL, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@CATTYPE", cmbType.Text)
                da.Fill(dtDesign)
            End Using
            Dim RowsCounted As Integer = 0
            With flx
                .Redraw = False
                ' One extra row keeps the header at index 0, so record n lands on grid row n.
                .Rows.Count = dtDesign.Rows.Count + 1
                For Each dr As DataRow In dtDesign.Rows
                    RowsCounted += 1
                    ' Serial numbers are zero-padded to three digits, for example row 7 shows
                    ' "007".
                    .Item(RowsCounted, flxCols.SRNO) = RowsCounted.ToString("000")
                    .Item(RowsCounted, flxCols.SEL) = False
                    .Item(RowsCounted, flxCols.DISG) = dr("DESIGN")
                    ' Designs have no code, so CODE is blank in design mode.
                    .Item(RowsCounted, flxCols.CODE) = ""
                    ' The master TRNASID goes into the hidden DISGID column; SetCheck matches
                    ' saved rows on it and SaveData writes it back as catlogtrans.DISGID.
                    .Item(RowsCounted, flxCols.DISGID) = dr("TRNASID")
                    .Item(RowsCounted, flxCols.COSTRATE) = dr("COSTRATE")
                    .Item(RowsCounted, flxCols.RATE) = dr("RATE")
                Next
                .Redraw = True
            End With
            ' Focus moves to the grid only when at least one row was loaded.
            If dtDesign.Rows.Count > 0 Then flx.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[LoadDesign]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtDesign.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with every item, unfiltered by type and sorted by name. COSTRATE is set to 0,
    ''' and RATE comes from ITEMSALERATE.
    ''' </summary>
    Private Sub LoadItemMaster()
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            strSQL = "SELECT * FROM itemmaster order by ITEMNAME;"
            Using da As New MySqlDataAdapter(strSQL, _CONN)
                da.Fill(dt)
            End Using
            Dim RowsCounted As Integer = 0
            With flx
                .Redraw = False
                .Rows.Count = dt.Rows.Count + 1
                For Each dr As DataRow In dt.Rows
                    RowsCounted += 1
                    .Item(RowsCounted, flxCols.SRNO) = RowsCounted.ToString("000")
                    .Item(RowsCounted, flxCols.SEL) = False
                    .Item(RowsCounted, flxCols.DISG) = dr("ITEMNAME")
                    .Item(RowsCounted, flxCols.CODE) = dr("ITCODE")
                    .Item(RowsCounted, flxCols.DISGID) = dr("TRNASID")
                    .Item(RowsCounted, flxCols.COSTRATE) = 0
                    .Item(RowsCounted, flxCols.RATE) = dr("ITEMSALERATE")
                Next
                .Redraw = True
            End With
            If dt.Rows.Count > 0 Then flx.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[LoadItemMaster]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved catalogue in two queries. The first finds its ITMWISE flag and id by name and
    ''' type. The second joins catlogtrans to designmaster or itemmaster depending on that flag.
    ''' </summary>
    Private Sub LoadCatlgData()
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim id As Integer = 0
        Dim ItmWise As String = "0"
        Dim CatlogID As Integer = 0
        Try
            'To identify design wise or item wise
            strSQL = "select ITMWISE,TrnasID from catlog where (CAT='" & MySqlHelper.EscapeString(cmbCatlg.Text) & "') and (CATYPE='" & MySqlHelper.EscapeString(cmbType.Text) & "');"
            dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                ItmWise = dt.Rows(0)("ITMWISE")
                CatlogID = dt.Rows(0)("TrnasID")
            Else
                XtraMessageBox.Show("Data not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' ITMWISE stores the CMB_SOURCE index written by SaveData: "0" means the rows come
            ' from designmaster, any other value means itemmaster.
            If ItmWise = "0" Then
                strSQL = "SELECT catlog.TrnasID AS ID,catlog.CAT,catlogtrans.DISGID,catlogtrans.COSTRATE,catlogtrans.RATE,catlogtrans.SEL,designmaster.DESIGN " +
                        "FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) " +
                        "INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) " +
                        "WHERE (catlog.TrnasID = " & CatlogID & ");"
            Else
                strSQL = "SELECT catlog.TrnasID AS ID,catlog.CAT,catlogtrans.DISGID,catlogtrans.COSTRATE,catlogtrans.RATE,catlogtrans.SEL,itemmaster.ITEMNAME as DESIGN " +
                        "FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) " +
                        "INNER JOIN itemmaster ON (catlogtrans.DISGID = itemmaster.TRNASID) " +
                        "WHERE (catlog.TrnasID = " & CatlogID & ");"
            End If
            ' Reset clears both rows and schema, so the adapter can fill the table with the join's
            ' column set.
            dt.Reset()
            Using da As New MySqlDataAdapter(strSQL, _CONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                With flx
                    .BeginUpdate()
                    For Each dr As DataRow In dt.Rows
                        ' Runs on the first row only. It copies the name and id into the combo and
                        ' rebuilds the source grid before any row is ticked.
                        If id = 0 Then
                            cmbCatlg.Text = dr("CAT")
                            cmbCatlg.Tag = dr("ID")
                            id = 1
                            Dim newIdx As Integer = If(ItmWise = "0", 0, 1)
                            ' Setting SelectedIndex to its current value raises no event, so the
                            ' handler is called directly in that case. Either way, the grid holds
                            ' all source rows unticked before SetCheck runs.
                            If CMB_SOURCE.SelectedIndex = newIdx Then CMB_SOURCE_SelectedIndexChanged(CMB_SOURCE, EventArgs.Empty) Else CMB_SOURCE.SelectedIndex = newIdx
                        End If
                        SetCheck(dr("DISGID"), dr)
                    Next
                    .EndUpdate()
                    ' In a descending sort on the Boolean SEL column, True sorts first, so the
                    ' saved rows move to the top.
                    .Sort(SortFlags.Descending, flxCols.SEL)
                End With
                btnDelete.Enabled = True
                ' Switches the Close button to cancel mode; btnClose_Click uses the caption to
                ' decide what to do.
                btnClose.Text = "Cancel [F9]"
            Else
                btnDelete.Enabled = False
                btnClose.Text = "Close [F9]"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCatlgData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the grid row whose hidden DISGID equals the saved id, using a full-match, non-wrapping
    ''' search from row 1. If no row matches, for example because the master record was removed,
    ''' FindRow returns -1 and nothing is changed.
    ''' </summary>
    Private Sub SetCheck(ByVal idsgid As Integer, ByVal dfRow As DataRow)
        Dim lRow As Integer = 0
        Try
            With flx
                lRow = .FindRow(idsgid, 1, flxCols.DISGID, False, True, False)
                If lRow > 0 Then
                    ' The SEL value read back is the '1' string that SaveData writes, so Val gives
                    ' 1 for ticked rows.
                    If Val(dfRow("SEL")) = 1 Then .Item(lRow, flxCols.SEL) = True Else .Item(lRow, flxCols.SEL) = False
                    .Item(lRow, flxCols.COSTRATE) = dfRow("COSTRATE")
                    .Item(lRow, flxCols.RATE) = dfRow("RATE")
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetCheck]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Speeds up entry: after a RATE edit the cursor moves to the next row's RATE, or to Save on
    ''' the last row. Ticking SEL moves the cursor to RATE on the same row.
    ''' </summary>
    Private Sub flx_AfterEdit(sender As Object, e As RowColEventArgs) Handles flx.AfterEdit
        If flx.Rows.Count <= 1 Then Exit Sub
        If e.Col = flxCols.RATE Then
            If e.Row = flx.Rows.Count - 1 Then
                btnSave.Focus()
            Else
                flx.Row = e.Row + 1
                flx.Col = flxCols.RATE
            End If
        ElseIf e.Col = flxCols.SEL Then
            flx.Row = e.Row
            flx.Col = flxCols.RATE
        End If
    End Sub

    ''' <summary>
    ''' SEL can always be edited; DESIGN/ITEM and COST RATE never can. RATE and CODE can be edited
    ''' only while the row's SEL box is ticked.
    ''' </summary>
    Private Sub flx_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flx.BeforeEdit
        If e.Col = flxCols.SEL Then Exit Sub
        If e.Col = flxCols.DISG Then e.Cancel = True : Exit Sub
        If e.Col = flxCols.COSTRATE Then e.Cancel = True : Exit Sub
        If flx.GetCellCheck(e.Row, flxCols.SEL) = CheckEnum.Checked Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as one ticked row is found; btnSave_Click uses it to refuse a catalogue
    ''' with no rows.
    ''' </summary>
    Private Function GetSelectStatus() As Boolean
        GetSelectStatus = False
        Try
            With flx
                For RowNo As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(RowNo, flxCols.SEL) = CheckEnum.Checked Then GetSelectStatus = True : Exit For
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectStatus]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Lists catalogue names for the current cmbType text, upper-cased to match the upper-cased
    ''' names that SaveData stores.
    ''' </summary>
    Private Sub LoadCatlogList()
        Dim dt As New DataTable
        Dim strSQL As String = ""
        Try
            cmbCatlg.Text = ""
            strSQL = "SELECT CAT FROM catlog WHERE CATYPE=@CATYPE ORDER BY CAT;"
            Using da As New MySqlDataAdapter(strSQL, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@CATYPE", cmbType.Text)
                da.Fill(dt)
            End Using
            With cmbCatlg
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Properties.Items.Add(dr("CAT").ToString.ToUpper)
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCatlogList]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces rather than updates. For an existing id it deletes the catlogtrans rows, then the
    ''' catlog row, then reinserts both under the same id. A new catalogue gets its id from
    ''' GetMaxNo.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim strSQL As String = ""
        Dim Cat_ID As Long = 0
        ' Holds the catalogue id: Tag for an existing catalogue, or the GetMaxNo value for a new
        ' one.
        Dim TimerMode As Integer = Val(cmbCatlg.Tag)
        Try
            If TimerMode > 0 Then
                strSQL = "DELETE FROM catlogtrans WHERE (CATID=" & TimerMode & ");"
                If Not _Services.ExecuteQuery(strSQL, True, _CONN) Then
                    XtraMessageBox.Show("Couldn't update the Catalogue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Function
                End If
                strSQL = "DELETE FROM catlog WHERE (TrnasID=" & TimerMode & ");"
                If Not _Services.ExecuteQuery(strSQL, True, _CONN) Then
                    XtraMessageBox.Show("Couldn't update the Catalogue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Function
                End If
            Else
                TimerMode = _Services.GetMaxNo("catlog", "TrnasID", "", _CONN)
            End If
            ' ITMWISE stores CMB_SOURCE.SelectedIndex as text, so LoadCatlgData can later pick the
            ' matching join.
            strSQL = "INSERT INTO catlog (TrnasID,CAT,CATYPE,USERID,ITMWISE) VALUES (" & TimerMode & ",'" + MySqlHelper.EscapeString(cmbCatlg.Text.ToUpper.Trim()) + "','" + MySqlHelper.EscapeString(cmbType.Text.Trim.ToUpper) + "'," & _UserID & ",'" + CMB_SOURCE.SelectedIndex.ToString + "');"
            If _Services.ExecuteQuery(strSQL, True, _CONN) Then
                With flx
                    For RowNo As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(RowNo, flxCols.SEL) = CheckEnum.Checked Then
                            ' Each ticked row asks GetMaxNo for its own catlogtrans id before its
                            ' insert.
                            Cat_ID = _Services.GetMaxNo("catlogtrans", "TrnasID", "", _CONN)
                            ' Only ticked rows reach this insert, so the SEL column is always
                            ' written as '1'.
                            strSQL = "INSERT INTO catlogtrans (TrnasID,CATID,DISGID,COSTRATE,RATE,SEL) VALUES (" & Cat_ID & "," & TimerMode & "," & Val(.GetDataDisplay(RowNo, flxCols.DISGID)) & "," & Val(.GetDataDisplay(RowNo, flxCols.COSTRATE)) & "," & Val(.GetDataDisplay(RowNo, flxCols.RATE)) & ",'" & IIf(.GetCellCheck(RowNo, flxCols.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0") & "');"
                            ' The return value is overwritten on each insert, so it reports the
                            ' last row's insert. With three ticked rows where only the third
                            ' insert fails, SaveData returns False.
                            SaveData = _Services.ExecuteQuery(strSQL, True, _CONN)
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function


    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If cmbCatlg.Text.Trim.Length > 0 Then
            ' The duplicate test excludes the catalogue's own TrnasID. A new catalogue (Tag 0) is
            ' blocked by any row with the same name and type, while an edited one can keep its own
            ' name.
            If _Services.EntryExist("catlog", "CAT='" + MySqlHelper.EscapeString(cmbCatlg.Text) + "' AND CATYPE='" + MySqlHelper.EscapeString(cmbType.Text) + "' AND TrnasID<>" & Val(cmbCatlg.Tag), _CONN, False) > 0 Then
                XtraMessageBox.Show("Specified Catalogue already exist with the type " + cmbType.Text + ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbCatlg.Focus()
            Else
                If GetSelectStatus() Then
                    If SaveData() Then
                        chkEdit.Checked = False
                        If XtraMessageBox.Show("Catalogue has been saved. Do you want to add more as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ' The "add more" path rebuilds the list, clears the grid to its
                            ' header, reloads the current source unticked and resets Tag to 0,
                            ' leaving the form as it is after XShow.
                            LoadCatlogList()
                            flx.Rows.Count = 1
                            CMB_SOURCE_SelectedIndexChanged(CMB_SOURCE, EventArgs.Empty)
                            cmbCatlg.Text = ""
                            cmbCatlg.Tag = 0
                            btnDelete.Enabled = False
                            btnClose.Text = "Close [F9]"
                            cmbCatlg.Focus()
                        Else
                            Me.Close()
                        End If
                    End If
                Else
                    flx.Focus()
                End If
            End If
        Else
            XtraMessageBox.Show("Catalogue name not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbCatlg.Focus()
        End If
    End Sub

    'It will load selected catlog data based on enter keypress on catlog combo box
    Private Sub cmbCatlg_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbCatlg.KeyDown
        ' Enter with any modifier key held is ignored.
        If e.Control = True Or e.Alt = True Or e.Shift = True Then Exit Sub
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A blank name does nothing; a name that matches no catalogue shows "Data not found!"
            ' from LoadCatlgData.
            If cmbCatlg.Text.Trim.Length > 0 Then
                LoadCatlgData()
            End If
        End If
    End Sub

    Private Sub cmbType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbType.SelectedIndexChanged
    End Sub

    'It will delete current catlog from database including children
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Try
            ' The confirmation defaults to No (Button2). The header row is deleted first, and the
            ' child rows only if that succeeds. Any exception is swallowed without a message.
            If XtraMessageBox.Show("Are you sure you want to delete this Catalogue?", My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim strSQL As String = "DELETE FROM catlog WHERE (TrnasID=" & Val(cmbCatlg.Tag) & ");"
                If _Services.ExecuteQuery(strSQL, True, _CONN) Then
                    strSQL = "DELETE FROM CATLOGTRANS WHERE (CATID=" & Val(cmbCatlg.Tag) & ");"
                    If _Services.ExecuteQuery(strSQL, True, _CONN) Then
                        ' Returning Tag to 0 makes the next save insert a new catalogue instead of
                        ' replacing one.
                        cmbCatlg.Tag = 0
                        chkEdit.Checked = False
                        XtraMessageBox.Show("Catalogue has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        LoadCatlogList()
                        btnClose.Text = "Close [F9]"
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    'This event handler will execute on key down event is called
    Private Sub Catlog_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The shortcuts go through PerformClick, so F9, Ctrl+S and Ctrl+D run exactly the same
        ' checks as the buttons.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = System.Windows.Forms.Keys.F9 Then btnClose.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = System.Windows.Forms.Keys.S Then btnSave.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = System.Windows.Forms.Keys.D Then btnDelete.PerformClick()
    End Sub

    'It will check or uncheck flex list rows based on check box status
    Private Sub chkEdit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEdit.CheckedChanged
        ' Ticks or unticks every data row. It also fires when code sets chkEdit.Checked to False,
        ' which clears all ticks if the box was checked.
        With flx
            For RowNo As Integer = 1 To .Rows.Count - 1
                If chkEdit.Checked = True Then
                    .SetCellCheck(RowNo, flxCols.SEL, CheckEnum.Checked)
                Else
                    .SetCellCheck(RowNo, flxCols.SEL, CheckEnum.Unchecked)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Index 0 loads designs filtered by type; any other index loads all items. The load replaces
    ''' every grid row, so existing ticks are lost.
    ''' </summary>
    Private Sub CMB_SOURCE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SOURCE.SelectedIndexChanged
        If CMB_SOURCE.SelectedIndex = 0 Then
            LoadDesign()
        Else
            LoadItemMaster()
        End If
    End Sub

    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        SearchItem()
    End Sub

    ''' <summary>
    ''' Runs on each keystroke in TXT_SEARCH. It moves the grid cursor to the first DESIGN/ITEM cell
    ''' that partly matches the text, ignoring case; if nothing matches, Row -1 leaves no row
    ''' selected.
    ''' </summary>
    Private Sub SearchItem()
        Dim RowSearch As Integer = 0
        Try
            If flx.Rows.Count > 1 Then
                RowSearch = flx.FindRow(TXT_SEARCH.Text, 1, flxCols.DISG, False, False, False)
                If RowSearch > 0 Then
                    flx.Row = RowSearch
                Else
                    flx.Row = -1
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("SearchItem", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user work the grid from the search box: Enter toggles the current row's tick and
    ''' selects the search text for the next query. Up and Down move the grid cursor, staying
    ''' between row 1 and the last row.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Enter Then
            If flx.Row > 0 Then
                If flx.GetCellCheck(flx.Row, flxCols.SEL) = CheckEnum.Checked Then
                    flx.SetCellCheck(flx.Row, flxCols.SEL, CheckEnum.Unchecked)
                Else
                    flx.SetCellCheck(flx.Row, flxCols.SEL, CheckEnum.Checked)
                End If
                TXT_SEARCH.SelectAll()
            End If
        ElseIf e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Down Then
            If flx.Row <> flx.Rows.Count - 1 Then
                flx.Row += 1
                ' Marking the key handled stops the search editor from also acting on the arrow
                ' key.
                e.Handled = True
            End If
        ElseIf e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Up Then
            If flx.Row > 1 Then
                flx.Row -= 1
                e.Handled = True
            End If
        End If
    End Sub
End Class
