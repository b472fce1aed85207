' Shows every account with its opening balance in a grid, lets the user edit group, debit/credit
' side and amount, and writes the results back to the garretra and accountmaster tables. The
' caller runs xShow, which builds the grid through SetCtrl. After that, the grid is reloaded by
' LoadOpeningAccounts whenever the search text or the group filter changes. Cell edits flow
' through FLX_AfterEdit, which moves across the row, looks up accounts and keeps the totals
' current through CalculateTotal. Saving, deleting and refreshing all reload the grid from the
' database afterwards. All queries share the single connection opened in the constructor and
' closed in CloseMe, and every grid access depends on the column indexes in _fols that SetCtrl
' assigns.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class xtraOpeningBal
    ''' <summary>
    ''' Opened once in the constructor, used by every query, lookup and save on this form, and
    ''' closed only in CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _DATASAVE As GARRETRA.Common.DataSaver
    ''' <summary>
    ''' Stays 0 until xShow sets it; it filters the garretra join in LoadOpeningAccounts and is
    ''' passed to every insert.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    Private _USERID As Integer
    Private _ACYEAR As String

    ''' <summary>
    ''' Holds grid column positions. They are all zero until SetCtrl assigns them, so any grid code
    ''' that runs earlier would address column 0 for every field.
    ''' </summary>
    Private Structure fcol
        Dim TRNASID As Integer
        Dim SCHEDULE As Integer
        Dim GRPNAME As Integer
        Dim ACCOUNT As Integer
        Dim CITY As Integer
        Dim DRCR As Integer
        Dim AMOUNT As Integer
        Dim ACID As Integer
    End Structure
    Private _fols As fcol

    ''' <summary>
    ''' Builds the helpers and opens the shared connection from the connection string that Fetch
    ''' builds for databasename. If opening fails, it shows the error and calls Close, so the
    ''' caller's later xShow would work on a form without an open connection.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _COMPANYID = 0
        _COMN = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _DATASAVE = New GARRETRA.Common.DataSaver
        _Services = New RaldaDor.Services.Fetch(databasename)
        _VALIDATOR = New GARRETRA.Validators.verify

        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs from FormClosing. It drops helper references and disposes the form; any exception is
    ''' swallowed so that the Finally block still closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _DATASAVE = Nothing
            _VALIDATOR = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Closes the connection only when it exists and is not already closed, so closing
            ' twice or after a failed Open does not throw.
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Must run before any load, because it assigns _fols and sets the grid shape. It returns False
    ''' on any exception, and xShow then closes the form instead of showing it.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            ' Cancel stays hidden until InsertNewRow starts an entry.
            LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            _CTRLBIND.SetAccountGroupCheckedCmbList(CMB_ACGRUPS, _CONN)
            ' The indexes follow the physical column order 0 to 7, so Cols.Count below must stay
            ' at 8 if columns are added or moved.
            With _fols
                .TRNASID = 0
                .SCHEDULE = 1
                .GRPNAME = 2
                .ACCOUNT = 3
                .CITY = 4
                .DRCR = 5
                .AMOUNT = 6
                .ACID = 7
            End With
            With FLX
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour
                ' Leaves only the header row. Data rows start at index 1, which is why every loop
                ' over the grid starts at 1.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 8
                .Cols.Fixed = 0

                .Cols(_fols.TRNASID).Caption = "TRNASID"
                .Cols(_fols.SCHEDULE).Caption = "SCH"
                .Cols(_fols.GRPNAME).Caption = "ACCOUNT GROUP"
                .Cols(_fols.ACCOUNT).Caption = "ACCOUNT"
                .Cols(_fols.CITY).Caption = "CITY"
                .Cols(_fols.DRCR).Caption = "DR/CR"
                .Cols(_fols.AMOUNT).Caption = "AMOUNT"
                .Cols(_fols.ACID).Caption = "ACID"

                .Cols(_fols.TRNASID).Width = 10
                .Cols(_fols.SCHEDULE).Width = 50
                .Cols(_fols.GRPNAME).Width = 200
                .Cols(_fols.ACCOUNT).Width = 100
                .Cols(_fols.CITY).Width = 170
                .Cols(_fols.DRCR).Width = 50
                .Cols(_fols.AMOUNT).Width = 110
                .Cols(_fols.ACID).Width = 90

                ' Restricts DR/CR to the two values. CalculateTotal and SaveData test only for
                ' "DR" and treat anything else as credit.
                .Cols(_fols.DRCR).ComboList = "DR|CR"
                .Cols(_fols.AMOUNT).DataType = GetType(Double)
                ' Three decimals, matching the format of the total boxes filled by CalculateTotal.
                .Cols(_fols.AMOUNT).Format = "0.000"

                ' Hidden, but they carry the keys: TRNASID is the saved garretra row (0 when none)
                ' and ACID is the account, both read by SaveData, DeleteData and GetNewRow.
                .Cols(_fols.TRNASID).Visible = False
                .Cols(_fols.ACID).Visible = False

            End With

            ' Runs after the column setup because it writes the ComboList of the GRPNAME column.
            LoadAccountGroups()
            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gives the ACCOUNT column whatever width the other visible columns leave. For example, SCH 50
    ''' + GROUP 200 + CITY 170 + DR/CR 50 + AMOUNT 110 = 580, so a 1000-wide grid gives ACCOUNT 1000
    ''' − 580 − 20 = 400; hidden columns are not counted.
    ''' </summary>
    Private Sub SetColWidth()
        Dim vwidth As Integer = 0
        Try
            With FLX
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _fols.ACCOUNT Then vwidth += .Cols(i).Width
                    End If
                Next
                ' Any exception here, for example on a very narrow grid, is ignored and the width
                ' is left as it was.
                .Cols(_fols.ACCOUNT).Width = .Width - vwidth - 20
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Entry point for callers. Company, user and year are stored before SetCtrl so that later
    ''' queries and saves use them.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, _
                      ByVal CompanyID As Integer, _
                      ByVal UserID As Integer, _
                      ByVal AcYear As String)
        Me.Text = "Opening Balance Detail Entry"
        Me.MdiParent = parant
        _COMPANYID = CompanyID
        _USERID = UserID
        _ACYEAR = AcYear
        If SetCtrl() Then
            TXT_SERACH.Text = ""
            Me.Show()
            ' Runs after Show so the grid width used for the ACCOUNT column is the laid-out width.
            SetColWidth()

        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lists all matching accounts, not only those with a balance. The LEFT JOIN gives accounts
    ''' without a garretra row id 0, amount 0 and side CR, because a null DrAmount becomes 0 and so
    ''' falls into the 'CR' case.
    ''' </summary>
    Private Function LoadOpeningAccounts(ByVal SearchText As String) As Boolean
        LoadOpeningAccounts = False
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim iRow As Integer = 0
        Dim wherec As String = ""
        Try
            ' EditValue of the checked group combo is placed directly into the IN list. An empty
            ' combo text adds no group filter.
            If CMB_ACGRUPS.Text.Trim.Length > 0 Then wherec = "and (accountmaster.actypegrpid in (" & CMB_ACGRUPS.EditValue & ")) "
            ' The two queries differ only in the LIKE pattern. Checked gives '%text%', so "ram"
            ' matches "SRIRAM". Unchecked gives 'text%', so "ram" matches only names starting with
            ' "ram".
            If CHK_CON_SRCH.Checked Then
                ' The amount is the absolute difference of the two sides, and the side comes from
                ' whether DrAmount is zero. For example, Dr 0 / Cr 250 shows 250 CR and Dr 400 /
                ' Cr 0 shows 400 DR. SCH falls back to '00'.
                strSQL = "select ifnull(garretra.TrnasID,0) as id," & _
                         "ifnull(concat(accountmaster.acname,' [',accountmaster.accode,']'),space(1)) as account," & _
                         "ifnull(accountmaster.CityName,space(1)) as city, " & _
                         "ifnull(acgroupmaster.AcGpName,space(1)) as grpname," & _
                         "ifnull(abs(garretra.DrAmount-garretra.CrAmount),0) as amount," & _
                         "(case when ifnull(garretra.DrAmount,0)=0 then 'CR' else 'DR' end) as drcr," & _
                         "accountmaster.trnasid as acid," & _
                         "ifnull(acgroupmaster.schedule,'00') as sch from accountmaster " & _
                         "left join garretra on (accountmaster.trnasid=garretra.actrnasid and " & _
                         "garretra.menutype=-1 and garretra.billid=-100 and garretra.companyid=" & _COMPANYID & ") " & _
                         "left join acgroupmaster on (acgroupmaster.trnasid=accountmaster.actypegrpid) " & _
                         "where (accountmaster.acname like '%" & MySqlHelper.EscapeString(SearchText) & "%') " & wherec & "order by grpname,account"
            Else
                strSQL = "select ifnull(garretra.TrnasID,0) as id," & _
                         "ifnull(concat(accountmaster.acname,' [',accountmaster.accode,']'),space(1)) as account," & _
                         "ifnull(accountmaster.CityName,space(1)) as city, " & _
                         "ifnull(acgroupmaster.AcGpName,space(1)) as grpname," & _
                         "ifnull(abs(garretra.DrAmount-garretra.CrAmount),0) as amount," & _
                         "(case when ifnull(garretra.DrAmount,0)=0 then 'CR' else 'DR' end) as drcr," & _
                         "accountmaster.trnasid as acid," & _
                         "ifnull(acgroupmaster.schedule,'00') as sch from accountmaster " & _
                         "left join garretra on (accountmaster.trnasid=garretra.actrnasid and " & _
                         "garretra.menutype=-1 and garretra.billid=-100 and garretra.companyid=" & _COMPANYID & ") " & _
                         "left join acgroupmaster on (acgroupmaster.trnasid=accountmaster.actypegrpid) " & _
                         "where (accountmaster.acname like '" & MySqlHelper.EscapeString(SearchText) & "%') " & wherec & "order by grpname,account"
            End If

            dt = _COMN.GetData(strSQL, _CONN, False)
            With FLX
                ' Resets to the header row first, so a search with no results leaves an empty
                ' grid. In that case CalculateTotal is not called and the total boxes keep their
                ' previous values.
                .Rows.Count = 1
                .BeginUpdate()
                If dt.Rows.Count > 0 Then
                    ' Sizes the grid in one step. iRow starts at 0 and is incremented before each
                    ' write, so the first record lands in row 1.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dR As DataRow In dt.Rows
                        iRow += 1
                        ' Val turns a null or text id into a number. Id 0 marks a row with no
                        ' saved entry, which GetNewRow treats as a free row.
                        .Item(iRow, _fols.TRNASID) = Val(dR.Item("id"))
                        .Item(iRow, _fols.SCHEDULE) = dR.Item("sch").ToString.ToUpper
                        .Item(iRow, _fols.GRPNAME) = dR.Item("grpname").ToString.ToUpper
                        .Item(iRow, _fols.ACCOUNT) = dR.Item("account").ToString.ToUpper
                        .Item(iRow, _fols.CITY) = dR.Item("city").ToString.ToUpper
                        .Item(iRow, _fols.DRCR) = dR.Item("drcr").ToString.ToUpper
                        .Item(iRow, _fols.AMOUNT) = Val(dR.Item("amount"))
                        .Item(iRow, _fols.ACID) = Val(dR.Item("acid"))
                    Next
                    CalculateTotal()
                    ' Places the cursor column on SCH, where entry along a row begins.
                    FLX.Col = _fols.SCHEDULE
                End If
            End With
        Catch ex As Exception
            LoadOpeningAccounts = False
            XtraMessageBox.Show("[LoadOpeningAccounts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate in Finally re-enables grid painting even when filling the rows throws.
            FLX.EndUpdate()
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Handles this form's FormClosing despite its name, so the connection is closed however the
    ''' form is closed.
    ''' </summary>
    Private Sub xtraItemShort_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each shortcut requires an exact modifier set: plain F3, Shift+F3, Ctrl+N/D/S, plain Escape,
    ''' F9 and F5. Most route through PerformClick so that the button handlers stay the single place
    ''' for each action.
    ''' </summary>
    Private Sub xtraItemShort_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.F3 Then 'Search
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If

        If Not e.Alt And e.Shift And Not e.Control And e.KeyCode = Keys.F3 Then 'Contains Search
            ' Toggles between contains and prefix matching. SelectAll means the next typed text
            ' replaces the search.
            CHK_CON_SRCH.Checked = Not CHK_CON_SRCH.Checked
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If

        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.N Then 'Add
            BTN_ADD.PerformClick()
        End If

        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Escape Then 'Cancel
            BTN_CANCEL.PerformClick()
        End If

        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.D Then 'Delete
            BTN_DEL.PerformClick()
        End If

        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.S Then 'Save
            BTN_SAVE.PerformClick()
        End If

        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.F9 Then 'Close
            BTN_CLOSE.PerformClick()
        End If

        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.F5 Then 'Refresh
            BTN_REFRESH.PerformClick()
        End If


    End Sub

    ''' <summary>
    ''' Every change to the search text queries the database again and rebuilds the grid.
    ''' </summary>
    Private Sub TXT_SERACH_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_SERACH.EditValueChanged
        LoadOpeningAccounts(TXT_SERACH.Text)
    End Sub

    ''' <summary>
    ''' Lets Up and Down move the grid row while the focus stays in the search box. Handled stops
    ''' the editor from also acting on the arrow key, and the bounds keep the row between 1 and the
    ''' last row, never the header.
    ''' </summary>
    Private Sub TXT_SERACH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_SERACH.KeyDown
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Up Then 'Up
            e.Handled = True
            If FLX.Row > 1 Then FLX.Row -= 1
        End If

        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Down Then 'Down
            e.Handled = True
            If FLX.Row < FLX.Rows.Count - 1 Then FLX.Row += 1
        End If

        ' Enter moves into the grid at the SCH column of the current row, where editing starts.
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Enter Then 'Enter
            FLX.Select()
            FLX.Focus()
            FLX.Col = _fols.SCHEDULE
        End If

    End Sub

    ''' <summary>
    ''' Drives entry left to right: SCH to GROUP to ACCOUNT, where the account is looked up, then
    ''' DR/CR to AMOUNT, and from AMOUNT to the next row's SCH or to Save on the last row. Totals
    ''' are recalculated after DR/CR and AMOUNT edits.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _fols.SCHEDULE, _fols.GRPNAME
                    FLX.Col = e.Col + 1
                Case _fols.DRCR
                    CalculateTotal()
                    FLX.Col = e.Col + 1
                ' The typed text and the row's group are passed to the account lister. Each
                ' returned row overwrites this grid row, so when several come back the last one
                ' wins.
                Case _fols.ACCOUNT
                    Dim dt As New DataTable
                    Dim _lAc As New GARRETRA.Listers.acLister(_CONN)
                    Try
                        dt = _lAc.xShow(Me.MdiParent, .GetDataDisplay(e.Row, e.Col), GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, True, 0, .GetDataDisplay(e.Row, _fols.GRPNAME))
                        If Not IsNothing(dt) Then
                            For Each dR As DataRow In dt.Rows
                                ' A duplicate account clears the cell, ACID and city. With ACID at
                                ' 0, SaveData then skips the row.
                                If Not IsAccountSelected(CInt(Val(dR.Item("P_ID"))), e.Row) Then
                                    .Item(e.Row, e.Col) = dR.Item("PARTY")
                                    .Item(e.Row, _fols.ACID) = Val(dR.Item("P_ID"))
                                    .Item(e.Row, _fols.CITY) = dR.Item("P_CITY")
                                    ' The group is only overwritten when the lister supplies one,
                                    ' so a group the user typed survives an account without a
                                    ' group.
                                    If dR.Item("GRPNAME").ToString.Trim.Length > 0 Then .Item(e.Row, _fols.GRPNAME) = dR.Item("GRPNAME")
                                    FLX.Col = _fols.DRCR
                                Else
                                    .Item(e.Row, e.Col) = ""
                                    .Item(e.Row, _fols.ACID) = 0
                                    .Item(e.Row, _fols.CITY) = ""
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        XtraMessageBox.Show("[Select Account]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        If Not IsNothing(dt) Then dt.Dispose()
                    End Try
                ' On the last row the focus goes to Save instead of wrapping to a new row.
                Case _fols.AMOUNT
                    CalculateTotal()
                    If Not e.Row = .Rows.Count - 1 Then
                        .Row = e.Row + 1
                        .Col = _fols.SCHEDULE
                    Else
                        BTN_SAVE.Focus()
                    End If
            End Select


        End With
    End Sub

    ''' <summary>
    ''' CITY cannot be typed into; it is filled only from the account lister.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If e.Col = _fols.CITY Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Reuses the first row without a saved entry before appending. Because LoadOpeningAccounts
    ''' lists every matching account, a row is appended only when every listed row already has a
    ''' garretra entry.
    ''' </summary>
    Private Sub InsertNewRow()
        Dim _newRow As Integer = 0

        Try
            _newRow = GetNewRow()

            With FLX
                If _newRow < 0 Then
                    ' Rows.Add returns the appended row, and its Index is the new row number.
                    _newRow = .Rows.Add.Index
                    .Item(_newRow, _fols.TRNASID) = 0
                    .Item(_newRow, _fols.ACID) = 0
                    .Item(_newRow, _fols.AMOUNT) = 0
                    ' "00" matches the SCH default produced by the load query.
                    .Item(_newRow, _fols.SCHEDULE) = "00"
                    ' Rows.Add appends at the end, so a new row takes its DR/CR and group from the
                    ' row above it, unless that row is the header.
                    If _newRow - 1 < .Rows.Fixed Then
                        .Item(_newRow, _fols.DRCR) = "DR"
                        .Item(_newRow, _fols.GRPNAME) = ""
                    Else
                        .Item(_newRow, _fols.DRCR) = .Item(_newRow - 1, _fols.DRCR)
                        .Item(_newRow, _fols.GRPNAME) = .Item(_newRow - 1, _fols.GRPNAME)
                    End If
                End If
                .Select()
                .Focus()
                .Row = _newRow
                ' TopRow scrolls the grid so the new row is visible at the top.
                .TopRow = _newRow
                .Col = _fols.SCHEDULE
                ' Switches New to Cancel and disables Delete and Refresh while an entry is open.
                ' BTN_CANCEL_Click reverses the layout change.
                LCL_NEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                BTN_DEL.Enabled = False
                BTN_REFRESH.Enabled = False
                Application.DoEvents()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadProducts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first data row whose TRNASID display is 0, or blank since Val("") is 0. It
    ''' returns -1 when every row has a saved entry.
    ''' </summary>
    Private Function GetNewRow() As Integer
        GetNewRow = -1
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fols.TRNASID)) = 0 Then
                        GetNewRow = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            GetNewRow = -1
            XtraMessageBox.Show("[GetNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_ADD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ADD.Click
        InsertNewRow()
    End Sub

    ''' <summary>
    ''' Removes the free row only when it is the last row, meaning one appended by InsertNewRow. For
    ''' example, with 10 saved rows, Add makes row 11 (Rows.Count 12), GetNewRow gives 11 = 12 − 1,
    ''' and it is removed. Otherwise nothing is removed, the selection is cleared with Row −1, and
    ''' Delete and Refresh stay disabled.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        Dim _newRow As Integer = GetNewRow()
        If _newRow = FLX.Rows.Count - 1 Then
            FLX.Rows.Remove(_newRow)
            FLX.Row = FLX.Rows.Count - 1
            FLX.Col = _fols.SCHEDULE
            BTN_DEL.Enabled = True
            BTN_REFRESH.Enabled = True
        Else
            FLX.Row = -1
            BTN_DEL.Enabled = False
            BTN_REFRESH.Enabled = False
        End If
        Application.DoEvents()
        LCL_NEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        FLX.Select()
        FLX.Focus()
    End Sub

    ''' <summary>
    ''' Keeps the ACCOUNT column filling the width after each resize.
    ''' </summary>
    Private Sub xtraItemShort_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' bUpdate ends as set by the last row that ran an update or insert, and that alone decides
    ''' which message is shown.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        Dim bUpdate As Boolean = False
        If SaveData(bUpdate) Then
            If bUpdate Then
                XtraMessageBox.Show("Data have been updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                XtraMessageBox.Show("Data have been added successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' SaveData disabled these buttons; they are re-enabled only on success.
            BTN_REFRESH.Enabled = True
            BTN_DEL.Enabled = True
            BTN_SAVE.Enabled = True
            BTN_ADD.Enabled = True
            BTN_CANCEL.Enabled = True
            ' Cancel restores the New/Cancel layout but may disable Refresh. Refresh is therefore
            ' enabled again before being clicked, and it reloads the grid so new entries gain
            ' their TRNASID.
            BTN_CANCEL.PerformClick()
            BTN_REFRESH.Enabled = True
            BTN_REFRESH.PerformClick()
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Needs a data row; row 0 is the header. After deleting, it reloads with an empty search and
    ''' puts the cursor back on the same row number, or on the last row if the grid is now shorter.
    ''' </summary>
    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        Dim iRow As Integer = FLX.Row
        If iRow <= 0 Then Exit Sub
        If Not DeleteData() Then Exit Sub
        BTN_CANCEL.PerformClick()
        LoadOpeningAccounts("")
        If iRow > FLX.Rows.Count - 1 Then
            FLX.Row = FLX.Rows.Count - 1
        Else
            FLX.Row = iRow
        End If

        FLX.Select()
        FLX.Focus()
    End Sub

    ''' <summary>
    ''' Builds the GROUP combo from groups with AcGpType 3, in upper case. The leading "|" adds an
    ''' empty first choice, so groups A and B give "|A|B|".
    ''' </summary>
    Private Sub LoadAccountGroups()
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim strGroups As String = ""

        Try
            strSQL = "select AcGpName from acgroupmaster where (AcGpType=3) order by AcGpName;"
            dt = _COMN.GetData(strSQL, _CONN, False)
            For Each dR As DataRow In dt.Rows
                strGroups &= dR("AcGpName").ToString.ToUpper & "|"
            Next
            FLX.Cols(_fols.GRPNAME).ComboList = "|" & strGroups
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccountGroups]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sums the amounts of all data rows by side. Any DR/CR value other than exactly "DR",
    ''' including blank, counts as credit. For example, DR 1000 + 500 and CR 1200 give a balance of
    ''' 300.000, shown in red.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim dDr As Double = 0
        Dim dCr As Double = 0
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, _fols.DRCR) = "DR" Then
                        dDr += Val(.GetDataDisplay(i, _fols.AMOUNT))
                    Else
                        dCr += Val(.GetDataDisplay(i, _fols.AMOUNT))
                    End If
                Next
                TXT_TOT_DR.Text = dDr.ToString("0.000")
                TXT_TOT_CR.Text = dCr.ToString("0.000")
                TXT_BALANCE.Text = (dDr - dCr).ToString("0.000")
                ' Compares the formatted text rather than the raw difference, so a difference of
                ' 0.0004 shows "0.000" and stays black.
                If Not Val(TXT_BALANCE.Text) = 0 Then
                    TXT_BALANCE.ForeColor = Color.Red
                Else
                    TXT_BALANCE.ForeColor = Color.Black
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Walks every data row. Rows with no ACID are skipped, rows with a TRNASID are updated, and
    ''' the rest are inserted when their amount is not zero. A row whose group changed also rewrites
    ''' its account's group. The function's result is the result of the last statement run.
    ''' </summary>
    Private Function SaveData(ByRef Update As Boolean) As Boolean
        SaveData = False
        Dim _sasid As Long = 0
        Dim _acid As Integer = 0
        Dim strSQL As String = ""
        Dim drcr As String = ""
        Dim Amt As Double = 0
        ' Fetched once before the loop and passed to every insert.
        Dim FinStartDate As Date = _VALIDATOR.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
        Dim sgrpid As Integer = 0
        Dim grpname As String = ""


        Try
            ' Moves the focus to the grid before reading, so a cell still being edited is finished
            ' first.
            FLX.Select()
            FLX.Focus()
            ' Disabling the buttons keeps clicks during DoEvents from starting another save, add,
            ' delete or refresh while the loop runs.
            BTN_DEL.Enabled = False
            BTN_SAVE.Enabled = False
            BTN_ADD.Enabled = False
            BTN_REFRESH.Enabled = False
            BTN_CANCEL.Enabled = False
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            With FLX

                PBAR.EditValue = 0
                ' The bar counts every data row, including rows skipped for having no account, so
                ' it ends at its maximum.
                PBAR.Properties.Maximum = .Rows.Count - 1

                For i As Integer = 1 To .Rows.Count - 1
                    ' ACID is 0 for rows without a chosen account; these rows are skipped
                    ' entirely.
                    _acid = .Item(i, _fols.ACID)
                    If _acid > 0 Then 'valid account
                        _sasid = .Item(i, _fols.TRNASID)
                        drcr = .Item(i, _fols.DRCR)
                        Amt = .Item(i, _fols.AMOUNT)
                        grpname = .Item(i, _fols.GRPNAME).ToString.Trim.ToUpper
                        ' Runs for every account row and may create the group as a side effect,
                        ' even when nothing else changes.
                        sgrpid = GetGroupID(i)
                        If _sasid > 0 Then ' Update GARRETRA
                            Update = True
                            ' Puts the amount on one side and zeroes the other, and is limited to
                            ' billid −100, the same rows the load query joins.
                            If drcr = "DR" Then
                                strSQL = "update garretra set DrAmount=" & Amt & ",CrAmount=0 where (TrnasID=" & _sasid & ") and (billid=-100); commit;"
                            Else
                                strSQL = "update garretra set CrAmount=" & Amt & ",DrAmount=0 where (TrnasID=" & _sasid & ") and (billid=-100); commit;"
                            End If
                            SaveData = _Services.ExecuteQuery(strSQL, True, _CONN)
                        ElseIf Amt <> 0 Then 'insert GARRETRA
                            Update = False
                            ' IIf turns the DR/CR text into True for DR. The company, account,
                            ' amount, start date, user and year come from the row and from the
                            ' form's fields.
                            SaveData = _DATASAVE.SaveGARRETRA(-100, _
                                      IIf(drcr = "DR", True, False), _
                                      -1, 0, _
                                      "", _
                                      "", _
                                      _acid, _
                                      -1, _
                                      0, _
                                      0, _
                                          0, _
                                          Amt, _
                                          _COMPANYID, _
                                          FinStartDate, _
                                          0, 0, "", _
                                          "", _
                                          _USERID, _
                                     _ACYEAR, "", "0", _CONN, False, True, "", 2, "", 0, False)
                        End If
                        ' Runs for every row with an account, but rewrites it only when the group
                        ' changed, and then sets acgptype to 'BALANCE SHEET'.
                        strSQL = "update accountmaster set actypegrpid=" & sgrpid & ",acgpname='" & MySqlHelper.EscapeString(grpname) & "',acgptype='BALANCE SHEET' where (TrnasID=" & _acid & ") and (actypegrpid<>" & sgrpid & "); commit;"
                        SaveData = _Services.ExecuteQuery(strSQL, True, _CONN)
                    End If
                    PBAR.EditValue += 1
                    Application.DoEvents()
                Next
            End With

        Catch ex As Exception
            SaveData = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Looks the row's group up by name and, when it is not found, creates it with type 3 and the
    ''' row's SCH. Type 3 is what LoadAccountGroups lists, so a newly created group appears in the
    ''' combo after the next refresh.
    ''' </summary>
    Private Function GetGroupID(iRow As Integer) As Integer
        Dim grpname As String = FLX.GetDataDisplay(iRow, _fols.GRPNAME).Trim.ToUpper
        Dim schno As String = FLX.GetDataDisplay(iRow, _fols.SCHEDULE).Trim.ToUpper
        GetGroupID = 0
        Try
            GetGroupID = _Services.EntryExist("acgroupmaster", "AcGpName", grpname, _CONN, False)
            If GetGroupID <= 0 Then GetGroupID = _DATASAVE.SaveAccountGroupMaster(grpname, 3, "", schno, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[GetGroupID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only rows with a saved entry (TRNASID &gt; 0) can be deleted, and No is the default button.
    ''' Only the garretra row is removed; the account stays listed with amount 0.
    ''' </summary>
    Private Function DeleteData() As Boolean
        DeleteData = False
        Dim strSQL As String = ""
        ' Read from the current row before the confirmation; the caller has already ruled out the
        ' header row.
        Dim _tid As Integer = CInt(Val(FLX.GetDataDisplay(FLX.Row, _fols.TRNASID)))
        Try
            If _tid > 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete the Opening Balance Entry?",
                                       My.Application.Info.Title,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question,
                                       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Limited to billid −100 in the same way as the update in SaveData.
                    strSQL = "delete from garretra where (trnasid=" & _tid & ") and (billid=-100); commit;"
                    DeleteData = _Services.ExecuteQuery(strSQL, True, _CONN)
                End If
            Else
                XtraMessageBox.Show("Invalid selection of account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            DeleteData = False
            XtraMessageBox.Show("[DeleteData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Groups are reloaded before accounts so the GROUP combo includes any group GetGroupID created
    ''' during a save. The reload uses an empty search regardless of the search box.
    ''' </summary>
    Private Sub BTN_REFRESH_Click(sender As Object, e As EventArgs) Handles BTN_REFRESH.Click
        Me.Cursor = Cursors.WaitCursor
        LoadAccountGroups()
        LoadOpeningAccounts("")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scans every other data row for the same ACID and shows the duplicate message itself, so the
    ''' caller only has to clear the row.
    ''' </summary>
    Private Function IsAccountSelected(ByVal acid As Integer, iRow As Integer) As Boolean
        'If checking for other rows and it returns same row then it should be false action for current modifying row
        IsAccountSelected = False
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If Not i = iRow Then
                        If Val(.GetDataDisplay(i, _fols.ACID)) = acid Then
                            IsAccountSelected = True
                            XtraMessageBox.Show("Account already selected in Opening Balance entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            IsAccountSelected = False
            XtraMessageBox.Show("[IsAccountSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Changing the group filter reloads with an empty search, ignoring the text in the search box.
    ''' </summary>
    Private Sub CMB_ACGRUPS_EditValueChanged(sender As Object, e As EventArgs) Handles CMB_ACGRUPS.EditValueChanged
        LoadOpeningAccounts("")
    End Sub

End Class
