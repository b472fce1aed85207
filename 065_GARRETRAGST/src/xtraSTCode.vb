' Provides a two-tab form for maintaining city and state data and GST numbers in the accountmaster
' table. On the first tab a grid lists each distinct city name; the user picks a state, can rename
' or merge cities, and saves. On the second tab a grid lists the accounts of one chosen group, and
' the user edits each account's GSTIN. The constructor opens one MySqlConnection that every lookup
' and update shares. xShow must then run SetCtrls before LoadCities, because loading writes into
' the columns that SetCtrls lays out, and CloseMe closes the connection when the form closes.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet
Imports GARRETRA.Printer
Imports GARRETRA.Common
Imports RaldaDor

Public Class xtraSTCode
    ''' <summary>
    ''' Opened once in New and reused by every query and update in the form; it is closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Column indexes for FLX_ST, assigned in SetCtrls; stid and cid are hidden columns that carry
    ''' the statemaster trnasid and the account's CityCode alongside each visible row.
    ''' </summary>
    Public Structure fcols
        Dim srno As Integer
        Dim city As Integer
        Dim state As Integer
        Dim stcode As Integer
        Dim ncity As Integer
        Dim stid As Integer
        Dim cid As Integer
    End Structure
    ''' <summary>
    ''' Column indexes for FLX_GST; the hidden acid column holds the accountmaster trnasid that
    ''' SaveGSTID uses in its WHERE clause.
    ''' </summary>
    Public Structure gstcol
        Dim srno As Integer
        Dim party As Integer
        Dim city As Integer
        Dim stcode As Integer
        Dim pan As Integer
        Dim gstin As Integer
        Dim acid As Integer
    End Structure
    Private _gstcol As gstcol
    ''' <summary>
    ''' Reset to False in SetCtrls and overwritten by every ExecuteQuery result in SaveData, so it
    ''' reflects only the last row written.
    ''' </summary>
    Private bSaved As Boolean

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form before
    ''' the caller ever gets to xShow.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CTRLBIND = New ControlBindings
        _COMN = New GARRETRA.Common.comfunc
        ' The connection string comes from the Fetch service built for the database name passed
        ' in.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            CloseMe()
        End Try
    End Sub
    Private _fcol As fcols
    Private _parant As Form
    ''' <summary>
    ''' Builds both grids first, and only fills the city grid when that setup succeeds; otherwise
    ''' the form is disposed without being shown. The form is shown modeless and owned by parant.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form)
        Text = "Update Codes for GST"
        _parant = parant
        If SetCtrls() Then
            LoadCities()
            MyBase.Show(parant)
        Else
            CloseMe()
        End If

    End Sub
    ''' <summary>
    ''' Runs from a failed constructor, a failed xShow and FormClosing; exceptions from disposal are
    ''' swallowed, and the Finally block closes the connection even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try

            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after both grids are fully laid out; any exception shows a message and
    ''' leaves False, which makes xShow close the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False

        Dim tWidth As Integer = 0
        Try

            bSaved = False
            ' Fills the account-group combo; picking an entry fires SelectedIndexChanged, which
            ' loads the second grid.
            _CTRLBIND.SetACGroupCmbList(CMB_GST_AC, _CONN, False, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor)


            With _fcol
                .srno = 0
                .city = 1
                .state = 2
                .stcode = 3
                .ncity = 4
                .stid = 5
                .cid = 6
            End With
            With FLX_ST
                .AllowEditing = True
                .AllowFiltering = True
                .SelectionMode = SelectionModeEnum.ListBox
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour

                ' Only the header row exists here; LoadCities sets the real row count later.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = 7
                ' Column 0 (the serial number) is the fixed row-header column.
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SR NO"
                .Cols(_fcol.city).Caption = "CITY"
                .Cols(_fcol.state).Caption = "STATE"
                .Cols(_fcol.stcode).Caption = "CODE"
                .Cols(_fcol.ncity).Caption = "CITY TO MERGE"
                .Cols(_fcol.stid).Caption = "SID"
                .Cols(_fcol.cid).Caption = "cid"

                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.city).Width = 200
                .Cols(_fcol.state).Width = 200
                .Cols(_fcol.stcode).Width = 50
                .Cols(_fcol.ncity).Width = 200

                ' Hidden columns still hold values that SaveData, FillState and the merge button
                ' read.
                .Cols(_fcol.stid).Visible = False
                .Cols(_fcol.cid).Visible = False

                .Cols(_fcol.city).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour
                .Cols(_fcol.city).StyleNew.ForeColor = _COMN.GetVisualReadOnlyForeColour
                .Cols(_fcol.stcode).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour
                .Cols(_fcol.stcode).StyleNew.ForeColor = _COMN.GetVisualReadOnlyForeColour
                .Cols(_fcol.stcode).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' ComboList takes a pipe-separated list, which is the format GetSates builds, so
                ' the state cell becomes a dropdown of state names.
                .Cols(_fcol.state).ComboList = GetSates()
                ' Stretches the city column to fill the grid: the widths of the other visible
                ' columns are summed, e.g. 45+200+50+200 = 495, so a 1000-wide grid gives city
                ' 1000-495-20 = 485.
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fcol.city Then tWidth += .Cols(i).Width
                    End If
                Next
                .Cols(_fcol.city).Width = FLX_ST.Width - tWidth - 20
            End With


            With _gstcol
                .srno = 0
                .party = 1
                .city = 2
                .stcode = 3
                .pan = 4
                .gstin = 5
                .acid = 6
            End With
            With FLX_GST
                .AllowEditing = True
                .AllowFiltering = True
                ' Whole-row selection here, whereas FLX_ST uses ListBox mode so several rows can
                ' be selected for merging.
                .SelectionMode = SelectionModeEnum.Row
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour

                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = 7
                .Cols.Fixed = 1

                .Cols(_gstcol.srno).Caption = "SR NO"
                .Cols(_gstcol.party).Caption = "PARTY"
                .Cols(_gstcol.city).Caption = "CITY"
                .Cols(_gstcol.stcode).Caption = "ST CODE"
                .Cols(_gstcol.pan).Caption = "PAN"
                .Cols(_gstcol.gstin).Caption = "GSTIN"
                .Cols(_gstcol.acid).Caption = "acid"

                .Cols(_gstcol.srno).Width = 45
                .Cols(_gstcol.party).Width = 100
                .Cols(_gstcol.city).Width = 200
                .Cols(_gstcol.stcode).Width = 80
                .Cols(_gstcol.pan).Width = 110
                .Cols(_gstcol.gstin).Width = 120
                .Cols(_gstcol.acid).Width = 10

                .Cols(_gstcol.acid).Visible = False

                ' Only the colours mark these columns as read-only; editing is actually blocked in
                ' FLX_GST_BeforeEdit.
                .Cols(_gstcol.party).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour
                .Cols(_gstcol.city).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour
                .Cols(_gstcol.stcode).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour
                .Cols(_gstcol.pan).StyleNew.BackColor = _COMN.GetVisualReadOnlyBackColour

                ' Same fill rule for the party column: 45+200+80+110+120 = 555, and the hidden
                ' acid column is not counted.
                tWidth = 0
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _gstcol.party Then tWidth += .Cols(i).Width
                    End If
                Next
                .Cols(_gstcol.party).Width = FLX_GST.Width - tWidth - 20

            End With
            SetCtrls = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Concatenates every stname from statemaster, sorted, into "A|B|C"; with no rows it returns an
    ''' empty string.
    ''' </summary>
    Private Function GetSates() As String
        GetSates = ""
        Dim StrSQL As String = ""
        Dim resSet As DataTable = New DataTable
        Try
            StrSQL = "select * from statemaster order by stname;"
            resSet = _COMN.GetData(StrSQL, _CONN, False)
            If resSet.Rows.Count > 0 Then
                For Each rRow As DataRow In resSet.Rows
                    GetSates = GetSates & rRow("StName") & "|"
                Next
                ' Mid is 1-based and keeps Length-1 characters, dropping the trailing pipe: "A|B|"
                ' becomes "A|B".
                GetSates = Mid(GetSates, 1, (GetSates.Length) - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()

        End Try
    End Function
    ''' <summary>
    ''' Looks up the trnasid of the group whose name matches the combo text; it returns 0 when there
    ''' is no match or the query fails, and LoadAccounts then filters on group 0.
    ''' </summary>
    Private Function GetGroupID() As Integer
        GetGroupID = 0
        Dim StrSQL As String = ""
        Dim resSet As DataTable = New DataTable
        Try
            StrSQL = "select trnasid from acgroupmaster where (acgpname='" & MySqlHelper.EscapeString(CMB_GST_AC.Text) & "');"
            resSet = _COMN.GetData(StrSQL, _CONN, False)
            If resSet.Rows.Count > 0 Then
                GetGroupID = resSet.Rows(0)("trnasid")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()

        End Try
    End Function
    ''' <summary>
    ''' The list starts as " |", so a blank entry comes first; with no rows the result stays " |".
    ''' </summary>
    Private Function GetCities() As String
        GetCities = " |"
        Dim StrSQL As String = ""
        Dim resSet As DataTable = New DataTable
        Try
            StrSQL = "select cityname from accountmaster group by cityname order by cityname;"
            resSet = _COMN.GetData(StrSQL, _CONN, False)
            If resSet.Rows.Count > 0 Then
                For Each rRow As DataRow In resSet.Rows
                    GetCities = GetCities & rRow("cityname") & "|"
                Next
                ' Removes only the final pipe, e.g. " |A|B|" becomes " |A|B", keeping the leading
                ' blank entry.
                GetCities = Mid(GetCities, 1, (GetCities.Length) - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetCities]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()

        End Try
    End Function
    ''' <summary>
    ''' Resolves the state name chosen in the row to its st_code and trnasid. On a match it fills
    ''' the row and spreads the values to rows with the same city; with no match it blanks the code
    ''' and sets stid to 0, which makes SaveData skip the row.
    ''' </summary>
    Private Function SetStateCodes(iRow As Integer) As Boolean
        SetStateCodes = False
        Dim StrSQL As String = ""
        Dim stname As String = FLX_ST.GetDataDisplay(iRow, _fcol.state)
        Dim resSet As DataTable = New DataTable
        Try

            StrSQL = "select trnasid,st_code from statemaster where (stname='" & MySqlHelper.EscapeString(stname) & "')"
            resSet = _COMN.GetData(StrSQL, _CONN, False)
            If resSet.Rows.Count > 0 Then
                FLX_ST(iRow, _fcol.stcode) = resSet.Rows(0)("st_code")
                FLX_ST(iRow, _fcol.stid) = resSet.Rows(0)("trnasid")
                ' FillState takes the city from the grid's current row, which during AfterEdit is
                ' the row just edited.
                FillState(resSet.Rows(0)("st_code"), resSet.Rows(0)("trnasid"), stname)
            Else
                FLX_ST(iRow, _fcol.stcode) = ""
                FLX_ST(iRow, _fcol.stid) = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetStateCodes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Drives keyboard entry. After a state is chosen, the code is looked up and the cursor moves
    ''' to the merge-name cell. After the merge name is entered, the cursor moves to the next row's
    ''' state, or on the last row to the save button.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_ST.AfterEdit
        Select Case e.Col
            Case _fcol.state
                SetStateCodes(e.Row)
                FLX_ST.Col = _fcol.ncity
            Case _fcol.ncity
                If e.Row = FLX_ST.Rows.Count - 1 Then
                    BTN_ST_SAVE.Focus()
                Else
                    FLX_ST.Row = e.Row + 1
                    FLX_ST.Col = _fcol.state
                End If
        End Select
        FLX_ST.Focus()
    End Sub

    ''' <summary>
    ''' City and code stay read-only because the code comes only from the statemaster lookup and the
    ''' city is the key that SaveData matches on.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_ST.BeforeEdit
        Select Case e.Col
            Case _fcol.city, _fcol.stcode
                e.Cancel = True
            Case Else
                e.Cancel = False
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds the city grid from scratch, so any unsaved edits are lost; it runs when the form is
    ''' shown and on every change of the search box.
    ''' </summary>
    Private Sub LoadCities()
        Dim StrSQL As String = ""
        Dim resSet As DataTable = New DataTable
        Dim myrecs As Integer = 0
        Dim srctxt As String = TXT_ST_SRC.Text
        Try

            PBAR.EditValue = 0
            Cursor = Cursors.WaitCursor
            ' LIKE with % on both sides matches the search text anywhere in the name. The left
            ' join with ifnull shows a single space for state and code when a city has no state,
            ' and group by makes one row per city name.
            StrSQL = "select accountmaster.cityname,accountmaster.AcState as stid,accountmaster.CityCode as cid,ifnull(statemaster.StName,space(1)) as stname,ifnull(statemaster.st_code,space(1)) as st_code from accountmaster left join statemaster on (statemaster.trnasid=accountmaster.acstate) where (accountmaster.cityname  like '%" & MySqlHelper.EscapeString(srctxt) & "%') group by accountmaster.cityname order by cityname;"
            resSet = _COMN.GetData(StrSQL, _CONN, False)
            With FLX_ST
                ' One grid row per result plus the fixed header row.
                .Rows.Count = resSet.Rows.Count + 1
                PBAR.Properties.Maximum = .Rows.Count
                .BeginUpdate()
                For Each roW As DataRow In resSet.Rows
                    myrecs += 1
                    ' Three-digit serial, e.g. 7 becomes "007".
                    .Item(myrecs, _fcol.srno) = myrecs.ToString("000")
                    .Item(myrecs, _fcol.city) = roW("cityname")
                    .Item(myrecs, _fcol.state) = roW("stname")
                    .Item(myrecs, _fcol.stcode) = roW("st_code")
                    ' The merge target starts as the current name, so saving an untouched row
                    ' rewrites the same name, uppercased, with its state.
                    .Item(myrecs, _fcol.ncity) = roW("cityname")
                    .Item(myrecs, _fcol.stid) = roW("stid")
                    .Item(myrecs, _fcol.cid) = roW("cid")
                    PBAR.PerformStep()
                    ' DoEvents lets the progress bar and the form repaint while rows are filled.
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCities]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()

            PBAR.EditValue = 0
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Lists accounts of the group chosen in the combo whose name contains the search text, showing
    ''' acexiseno as the GSTIN and storing the account trnasid in the hidden acid column.
    ''' </summary>
    Private Sub LoadAccounts()
        Dim StrSQL As String = ""
        Dim resSet As DataTable = New DataTable
        Dim myrecs As Integer = 0

        Try
            PBAR.EditValue = 0
            Me.Cursor = Cursors.WaitCursor
            ' GetGroupID runs its own query on the same connection while this statement is being
            ' built.
            StrSQL = "select accountmaster.trnasid as pid,accountmaster.acname,accountmaster.cityname,ifnull(statemaster.st_code,space(1)) as st_code, accountmaster.acpan as pan,accountmaster.acexiseno as gstid from accountmaster left join statemaster on (statemaster.trnasid=accountmaster.acstate) where (accountmaster.AcTypeGrpID=" & GetGroupID() & ") and (accountmaster.acname like '%" & MySqlHelper.EscapeString(TXT_SERCH.Text) & "%') order by acname,cityname,st_code;"

            resSet = _COMN.GetData(StrSQL, _CONN, False)
            With FLX_GST
                .Rows.Count = resSet.Rows.Count + 1
                PBAR.Properties.Maximum = .Rows.Count
                .BeginUpdate()
                For Each roW As DataRow In resSet.Rows
                    myrecs += 1
                    .Item(myrecs, _gstcol.srno) = myrecs.ToString("000")
                    .Item(myrecs, _gstcol.party) = roW("acname")
                    .Item(myrecs, _gstcol.city) = roW("cityname")
                    .Item(myrecs, _gstcol.stcode) = roW("st_code")
                    .Item(myrecs, _gstcol.pan) = roW("pan")
                    .Item(myrecs, _gstcol.gstin) = roW("gstid")
                    .Item(myrecs, _gstcol.acid) = roW("pid")
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            If Not IsNothing(resSet) Then resSet.Dispose()
            PBAR.EditValue = 0
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub xtraSTCode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub


    ''' <summary>
    ''' With no modifier, F9 closes the form. Ctrl+G merges the selected cities, and Ctrl+S saves
    ''' the grid of the active tab: page 0 is cities, page 1 is GSTINs.
    ''' </summary>
    Private Sub xtraSTCode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        End If
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.G Then BTN_ST_MRG.PerformClick()
            If e.KeyCode = Keys.S Then
                Select Case TAB_CTRL.SelectedTabPageIndex
                    Case 0
                        BTN_ST_SAVE.PerformClick()
                    Case 1
                        BTN_GST_SAVE.PerformClick()
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks every data row and writes one UPDATE with commit for each row that has a city, a
    ''' resolved state (stid &gt; 0) and a non-empty target name. Each UPDATE changes every account
    ''' whose cityname equals that row's original city.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim StrSQL As String = ""
        Dim myrecs As Integer = 0
        Dim stid As Integer = 0
        Dim ncity As String = ""
        Dim city As String = ""
        Try
            BTN_ST_SAVE.Enabled = False
            Me.Refresh()
            With FLX_ST
                PBAR.EditValue = 0
                ' The maximum matches the loop: one step per data row, header excluded.
                PBAR.Properties.Maximum = .Rows.Count - 1
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, _fcol.city).Trim.Length > 0 Then
                        stid = Val(FLX_ST.GetDataDisplay(i, _fcol.stid))
                        ncity = FLX_ST.GetDataDisplay(i, _fcol.ncity).Trim.ToUpper
                        city = FLX_ST.GetDataDisplay(i, _fcol.city)
                        If stid > 0 Then
                            If (ncity.Length > 0) Then
                                Me.Cursor = Cursors.WaitCursor
                                ' The match uses the original city, not the new name. So if rows
                                ' "A" and "B" both carry target "X", both groups of accounts
                                ' become "X" with the same state, which is how a merge takes
                                ' effect.
                                StrSQL = "update accountmaster set cityname='" & MySqlHelper.EscapeString(ncity) & "',AcState=" & stid & " where (cityname='" & MySqlHelper.EscapeString(city) & "'); commit;"
                                bSaved = _Services.ExecuteQuery(StrSQL, True, _CONN)
                            End If
                        End If
                    End If
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next

            End With

            FLX_ST.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            BTN_ST_SAVE.Enabled = True
            Me.Refresh()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Copies the state name, code and id to every row whose city equals the current row's city,
    ''' ignoring case.
    ''' </summary>
    Private Sub FillState(scode As String, sid As Integer, stname As String)
        Dim city As String = FLX_ST.GetDataDisplay(FLX_ST.Row, _fcol.city)
        Try
            If city.Trim.Length > 0 Then
                With FLX_ST
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, _fcol.city).ToUpper = city.ToUpper Then
                            .Item(i, _fcol.state) = stname
                            .Item(i, _fcol.stcode) = scode
                            .Item(i, _fcol.stid) = sid
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[FillState]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_ST_SAVE.Click
        SaveData()
    End Sub

    ''' <summary>
    ''' Reloads on each edit of the search text, discarding unsaved changes in the grid.
    ''' </summary>
    Private Sub TXT_SRC_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_ST_SRC.EditValueChanged
        LoadCities()
    End Sub

    ''' <summary>
    ''' Uses the first row yielded by the selection as the source and copies its state, code, target
    ''' name and stid to every other selected row. All these rows are coloured red, and nothing is
    ''' written until the save.
    ''' </summary>
    Private Sub BTN_MRG_Click(sender As Object, e As EventArgs) Handles BTN_ST_MRG.Click
        Dim iCnt As Integer = 0
        Dim state As String = ""
        Dim stcode As String = ""
        Dim stid As Integer = 0
        Dim ncity As String = ""
        Dim iRowIndex As Integer = 0
        Try

            With FLX_ST
                For Each r As Row In .Rows.Selected
                    If iCnt = 0 Then
                        iRowIndex = r.Index
                        state = .GetDataDisplay(iRowIndex, _fcol.state)
                        stcode = .GetDataDisplay(iRowIndex, _fcol.stcode)
                        ncity = .GetDataDisplay(iRowIndex, _fcol.ncity)
                        ' The displayed text is converted to Integer implicitly; a non-numeric
                        ' value raises an exception, which is reported under "[Merge]".
                        stid = .GetDataDisplay(iRowIndex, _fcol.stid)
                        ' The red text marks rows involved in a merge and stays until the grid is
                        ' reloaded.
                        .GetCellRange(r.Index, 1, r.Index, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                    Else
                        .Item(r.Index, _fcol.state) = state
                        .Item(r.Index, _fcol.stcode) = stcode
                        .Item(r.Index, _fcol.ncity) = ncity
                        .Item(r.Index, _fcol.stid) = stid
                        .GetCellRange(r.Index, 1, r.Index, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                    End If
                    iCnt += 1
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[Merge]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the group reloads the account list for that group.
    ''' </summary>
    Private Sub CMB_GST_AC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_GST_AC.SelectedIndexChanged
        LoadAccounts()
    End Sub

    ''' <summary>
    ''' After a GSTIN edit on any row but the last, that row is saved at once and the cursor moves
    ''' to the next row's GSTIN. On the last row only the focus moves to the save button, so that
    ''' edit is written by the save button.
    ''' </summary>
    Private Sub FLX_GST_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_GST.AfterEdit
        Select Case e.Col
            Case _gstcol.gstin
                If e.Row <> FLX_GST.Rows.Count - 1 Then
                    SaveGSTID(e.Row)
                    FLX_GST.Row = e.Row + 1
                    FLX_GST.Col = _gstcol.gstin
                Else
                    BTN_GST_SAVE.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Party, city, PAN and state code cannot be edited; any other column is left to the grid's
    ''' default.
    ''' </summary>
    Private Sub FLX_GST_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_GST.BeforeEdit
        Select Case e.Col
            Case _gstcol.party, _gstcol.city, _gstcol.pan, _gstcol.stcode
                e.Cancel = True
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Row index 0 tells SaveGSTID to write every row rather than one.
    ''' </summary>
    Private Sub BTN_GST_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_GST_SAVE.Click
        SaveGSTID(0)
    End Sub
    ''' <summary>
    ''' With iRow &gt; 0 it writes that one row, even an empty GSTIN, which clears the stored value.
    ''' With 0 it writes only rows whose GSTIN is non-empty, so a bulk save never clears one. Values
    ''' are trimmed and uppercased, and the return value is the last ExecuteQuery result.
    ''' </summary>
    Private Function SaveGSTID(iRow As Integer) As Boolean
        SaveGSTID = False
        Dim StrSQL As String = ""
        Dim gstid As String = ""
        Dim acid As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            ' The maximum is one more than the number of steps the loop performs.
            PBAR.Properties.Maximum = FLX_GST.Rows.Count
            With FLX_GST
                If iRow > 0 Then
                    gstid = .GetDataDisplay(iRow, _gstcol.gstin).Trim.ToUpper
                    acid = Val(.GetDataDisplay(iRow, _gstcol.acid))
                    StrSQL = "update accountmaster set acexiseno='" & MySqlHelper.EscapeString(gstid) & "' where (TrnasID=" & acid & "); commit;"
                    SaveGSTID = _Services.ExecuteQuery(StrSQL, True, _CONN)
                Else
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(i, _gstcol.gstin).Trim.Length > 0 Then
                            gstid = .GetDataDisplay(i, _gstcol.gstin).Trim.ToUpper
                            acid = Val(.GetDataDisplay(i, _gstcol.acid))
                            StrSQL = "update accountmaster set acexiseno='" & MySqlHelper.EscapeString(gstid) & "' where (TrnasID=" & acid & "); commit;"
                            SaveGSTID = _Services.ExecuteQuery(StrSQL, True, _CONN)
                        End If
                        PBAR.PerformStep()
                        Application.DoEvents()
                    Next
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SaveGSTID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default


        End Try
    End Function

    ''' <summary>
    ''' Each change of the search text re-queries the accounts of the current group.
    ''' </summary>
    Private Sub TXT_SERCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SERCH.EditValueChanged
        LoadAccounts()
    End Sub
End Class
