' Loads not-yet-cleared ledger rows for one bank account from MySQL and the rows of an .xls sheet
' into two side-by-side grids, pairs them, and writes clearing dates back for the pairs marked as
' tallied. The column layout comes from table xlimpstruc for the chosen structure: SetColumns
' builds both data grids and their total grids, then BTN_LOAD_Click runs LoadMySQLData,
' LoadXLData, CompareData and CalculateTotals in that order, each only when the one before
' returned True. Matching links rows through the hidden ID and UNIQ columns, and those links then
' drive the totals, the row syncing between grids, the tallied check boxes and the update. One
' MySqlConnection opened in the constructor is shared by every query and helper and is closed by
' CloseMe.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports DevExpress.XtraLayout
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid


Public Class xtraXLDataCompfrm

    ''' <summary>
    ''' Service object bound to one database name; it supplies the connection string, runs queries,
    ''' styles the grids and names the database for the reconciliation report.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in New and passed to every query and helper on this form; it stays open until
    ''' CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMMNFNC As comfunc
    ''' <summary>
    ''' Company, user and year set by xShow and passed on to the period lookups, company list,
    ''' account selector and reconciliation report.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _USERID As Integer
    Private _ACYEAR As String
    Private _MANAGEACLISTER As GARRETRA.Listers.manageAccountLister
    Private _VALIDATOR As GARRETRA.Validators.verify
    ''' <summary>
    ''' Taken from ITABLE of the first structure row in SetColumns.
    ''' </summary>
    Private _MYSQL_TBLE As String = ""
    ''' <summary>
    ''' Sheet row index where data rows begin; header text is read from the row just above it. Taken
    ''' from HDROW of the first structure row, so the default of 1 means headers in sheet row 0 and
    ''' data from row 1.
    ''' </summary>
    Private _XL_HDR_INDEX As Integer = 1
    Private ctrlBind As ControlBindings
    ''' <summary>
    ''' True while grids are being filled or matched, so GetMatchedRowIndex ignores the row-change
    ''' events that filling fires; it starts True and is cleared only at the end of BTN_LOAD_Click.
    ''' </summary>
    Private _PROSESSING As Boolean

    ''' <summary>
    ''' Creates the helper objects and opens the shared connection; a failure shows the error and
    ''' disposes the form before it is shown.
    ''' </summary>
    Public Sub New(databaseName As String)

        InitializeComponent()

        _MANAGEACLISTER = New GARRETRA.Listers.manageAccountLister
        _Services = New RaldaDor.Services.Fetch(databaseName)
        _COMMNFNC = New comfunc
        _VALIDATOR = New GARRETRA.Validators.verify
        ctrlBind = New ControlBindings

        ' Starts True so row-change events raised before the first completed load do not try to
        ' sync grids that have no columns yet.
        _PROSESSING = True

        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()


        Catch ex As Exception
            XtraMessageBox.Show("[Open Connection]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the connection cannot be opened, the form is closed straight away, and xShow
            ' then returns at once.
            CloseMe()
        End Try

    End Sub


    ''' <summary>
    ''' Must be called after New: it sets the date range to the company's period, prepares the empty
    ''' grids and shows the form only when the structure list loads; otherwise the form disposes
    ''' itself.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, CompanyID As Integer, UserID As Integer, AcYear As String)
        If Me.IsDisposed Then Exit Sub
        Me.MdiParent = parant
        Me.Text = "Auto Reconciliation"
        _COMPANYID = CompanyID
        _USERID = UserID
        _ACYEAR = AcYear

        ' The period dates are stored as dd/MM/yyyy text, and LoadMySQLData and the report later
        ' read this text back, so it has to stay parseable by DateTime.Parse.
        TXT_FRM_DATE.Value = _VALIDATOR.GetCompanyPediodStart(CompanyID, _CONN).ToString("dd/MM/yyyy")
        TXT_TO_DATE.Value = _VALIDATOR.GetCompanyPediodEnd(CompanyID, _CONN).ToString("dd/MM/yyyy")

        SetGrd()
        If LoadStructure() Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Resets the grids to empty shells because SetColumns adds the columns later per structure:
    ''' the data grids keep one fixed header row, the total grids get two plain rows (uncleared,
    ''' cleared). Save stays disabled until a load completes.
    ''' </summary>
    Private Sub SetGrd()
        Try

            BTN_SAVE.Enabled = False

            ' The checked companies' EditValue is inserted into the IN (...) clause of
            ' LoadMySQLData and passed to the reconciliation report.
            ctrlBind.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPANYID, _CONN, _USERID, "", False, True, "")

            With FLX_MYSQL
                .AllowSorting = AllowSortingEnum.SingleColumn
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                .Cols.Fixed = 0
            End With

            With FLX_XL
                .AllowSorting = AllowSortingEnum.SingleColumn
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                .Cols.Fixed = 0
            End With

            With FLX_MY_TOTAL
                .Rows.Count = 2
                .Rows.Fixed = 0
                .Cols.Count = 0
                .Cols.Fixed = 0
            End With

            With FLX_XL_TOTAL
                .Rows.Count = 2
                .Rows.Fixed = 0
                .Cols.Count = 0
                .Cols.Fixed = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the helper objects and disposes the form; the Finally block closes the connection even
    ''' when disposal throws, and exceptions in the body are swallowed. Reached from FormClosing and
    ''' from the failure paths of New and xShow.
    ''' </summary>
    Private Sub CloseMe()
        Try

            _MANAGEACLISTER = Nothing
            _VALIDATOR = Nothing
            _Services = Nothing
            _COMMNFNC = Nothing
            ctrlBind = Nothing


            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub

    Private Sub xtraXLDataCompfrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the structure list with one entry per distinct iheader (grouped), ordered by itable.
    ''' An empty table still returns True with an empty list; only a query error returns False,
    ''' which makes xShow close the form.
    ''' </summary>
    Private Function LoadStructure() As Boolean
        LoadStructure = False
        Dim strSQL As String = ""

        Dim dt As New DataTable
        Try
            strSQL = "select * from xlimpstruc group by iheader order by itable;"
            dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)

            With CMB_STRUCTRE
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each drow As DataRow In dt.Rows
                    .Properties.Items.Add(drow("iheader"))
                Next
                .Properties.EndUpdate()
            End With
            LoadStructure = True
        Catch ex As Exception
            LoadStructure = False
            XtraMessageBox.Show("[LoadStructure]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds the grid columns from the chosen structure's rows ordered by trnasid. The ledger grid
    ''' gets one column per row named by MYFIELD (UserData XLFIELD) plus hidden ID and UNIQ; the
    ''' sheet grid gets one column per row whose XLFIELD is not [NONE], named by XLFIELD (UserData
    ''' MYFIELD), plus hidden ID. Example: 5 structure rows with one [NONE] give 7 ledger columns
    ''' and 5 sheet columns.
    ''' </summary>
    Private Function SetColumns() As Boolean
        Dim strSQL As String = ""
        Dim bln As Boolean = False
        Dim dt As New DataTable

        Dim i As Integer = 0
        Try
            strSQL = "select * from xlimpstruc where (iheader='" & MySqlHelper.EscapeString(CMB_STRUCTRE.Text) & "') order by trnasid;"
            dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)

            '''''''''ledger
            With FLX_MYSQL
                .AllowEditing = True

                .ShowCellLabels = True
                .BeginUpdate()
                ' Two extra columns are reserved for ID and UNIQ, and the total grid gets the same
                ' count so its columns line up by index with the ledger grid.
                .Cols.Count = dt.Rows.Count + 2
                FLX_MY_TOTAL.Cols.Count = .Cols.Count
                For Each drow As DataRow In dt.Rows
                    ' Only the first structure row supplies the table name and header row; Val
                    ' turns a non-numeric HDROW into 0.
                    If i = 0 Then
                        _MYSQL_TBLE = drow("ITABLE")
                        _XL_HDR_INDEX = Val(drow("HDROW"))
                    End If

                    ' The column name equals MYFIELD so LoadMySQLData can read the data row by the
                    ' same name; later code also addresses ledger columns by the names ACDATE,
                    ' DRAMOUNT, CRAMOUNT, CHEQUENO and TALLIED, so the structure has to use them.
                    .Cols(i).Caption = drow("MYFIELD")
                    .Cols(i).Name = drow("MYFIELD")
                    .Cols(i).UserData = drow("XLFIELD")

                    .Cols(i).Width = 110
                    FLX_MY_TOTAL.Cols(i).Name = drow("MYFIELD")
                    FLX_MY_TOTAL.Cols(i).Width = .Cols(i).Width

                    ' A Boolean column shows a check box, which MatchEntries, the edit handlers
                    ' and UpdateClearing set and read with SetCellCheck and GetCellCheck.
                    Select Case drow("MYFIELD").ToString.ToUpper
                        Case "TALLIED"
                            .Cols(i).DataType = GetType(Boolean)
                        Case Else
                    End Select

                    i += 1
                Next

                ' ID receives each ledger row's TrnasID on load; UNIQ gets that same id only when
                ' MatchEntries pairs the row.
                .Cols(i).Caption = "ID"
                .Cols(i).Name = "ID"
                .Cols(i).UserData = "xx"
                .Cols(i).Visible = False

                FLX_MY_TOTAL.Cols(i).Name = "ID"
                FLX_MY_TOTAL.Cols(i).Visible = .Cols(i).Visible

                i += 1
                .Cols(i).Caption = "UNIQ"
                .Cols(i).Name = "UNIQ"
                .Cols(i).UserData = "xx"
                .Cols(i).Visible = False
                FLX_MY_TOTAL.Cols(i).Name = "UNIQ"
                FLX_MY_TOTAL.Cols(i).Visible = .Cols(i).Visible

                .EndUpdate()

            End With
            i = 0

            With FLX_XL
                .BeginUpdate()
                ' Sheet grid columns are rebuilt from nothing, and FLX_XL_TOTAL gains a column for
                ' each one added so the two grids keep the same column indexes.
                .Cols.Count = 0
                For Each drow As DataRow In dt.Rows

                    ' [NONE] marks a ledger field with no sheet column; the comparison is
                    ' case-insensitive.
                    If drow("XLFIELD").ToString.ToUpper <> "[NONE]" Then

                        i = .Cols.Add().Index
                        FLX_XL_TOTAL.Cols.Add()

                        ' Naming the column after the sheet header lets GetFlxColIndex find it by
                        ' header text, and the MYFIELD in UserData lets GetXLColumnIndex find it
                        ' by ledger field. CompareData, MatchEntries and UpdateClearing read sheet
                        ' columns by the names ACDATE, DRAMOUNT, CRAMOUNT, CHEQUENO and TALLIED,
                        ' so those must be the XLFIELD values.
                        .Cols(i).Caption = drow("XLFIELD")
                        .Cols(i).Name = drow("XLFIELD")
                        .Cols(i).UserData = drow("MYFIELD")

                        .Cols(i).Width = 110
                        .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                        FLX_XL_TOTAL.Cols(i).Name = drow("XLFIELD")
                        FLX_MY_TOTAL.Cols(i).Width = .Cols(i).Width

                        Select Case drow("MYFIELD").ToString.ToUpper
                            Case "TALLIED"
                                .Cols(i).DataType = GetType(Boolean)
                            Case Else
                        End Select
                    End If

                Next

                '' for ID column
                i = .Cols.Add().Index
                FLX_XL_TOTAL.Cols.Add()
                .Cols(i).Caption = "ID"
                .Cols(i).Name = "ID"
                .Cols(i).UserData = "xx"
                .Cols(i).Width = 110
                .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(i).Visible = False

                FLX_XL_TOTAL.Cols(i).Name = "ID"
                FLX_XL_TOTAL.Cols(i).Visible = .Cols(i).Visible
                FLX_MY_TOTAL.Cols(i).Width = .Cols(i).Width

                .EndUpdate()

            End With


            _Services.SetFlexGridAppearance(Me, New System.Drawing.Color)


            bln = True
        Catch ex As Exception
            bln = False
            XtraMessageBox.Show("[SetColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try

        Return bln


    End Function

    ''' <summary>
    ''' Loads the chosen account's ledger rows within the date range and selected companies whose
    ''' clearingdate still equals the fixed date in the query; once UpdateClearing writes a real
    ''' clearing date, that row drops out of later loads. Grid row i holds the i-th data row.
    ''' </summary>
    Private Function LoadMySQLData() As Boolean
        LoadMySQLData = False
        Dim strSQL As String = ""
        Dim i As Integer = 0
        Dim dt As New DataTable
        Try
            LAYCTRLITM_PMSG.Text = "Loading"
            ' Dates are parsed from the text boxes and rewritten as yyyy/MM/dd for SQL; the
            ' account id is Val of TXT_ACCOUNT.Tag, which BTN_LOAD_Click has already checked is
            ' not 0.
            strSQL = "select * from garretra where (acdate between '" & DateTime.Parse(TXT_FRM_DATE.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(TXT_TO_DATE.Text).ToString("yyyy/MM/dd") & "') and (actrnasid=" & Val(TXT_ACCOUNT.Tag) & ") and (companyid in (" & CMB_COMPANY.EditValue & ")) and " & _
                "(garretra.clearingdate='1979/05/26') order by acdate;"

            dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)

            With FLX_MYSQL
                ' One grid row per data row plus the fixed header row; the progress maximum counts
                ' the same.
                .Rows.Count = dt.Rows.Count + 1
                PBAR.Properties.Maximum = dt.Rows.Count + 1
                PBAR.EditValue = 0

                .BeginUpdate()
                For Each drow As DataRow In dt.Rows
                    i += 1

                    For col As Integer = 0 To .Cols.Count - 1

                        ' ID takes TrnasID; UNIQ and TALLIED are left empty so only matching fills
                        ' them.
                        Select Case .Cols(col).Name.ToUpper
                            Case "ID"
                                .Item(i, .Cols(col).Name) = Val(drow("TrnasID"))
                            Case "UNIQ", "TALLIED"
                                ' do not assaign dates

                            Case Else
                                ' A date cell equal to the fixed date from the query is shown as a
                                ' blank. For example a clearingdate column in the structure shows
                                ' blank on every loaded row, since the query selects only that
                                ' date.
                                If IsDate(drow(.Cols(col).Name)) Then
                                    If DateTime.Parse(drow(.Cols(col).Name)).ToString("dd/MM/yyyy") = "26/05/1979" Then
                                        .Item(i, .Cols(col).Name) = " "
                                    Else
                                        .Item(i, .Cols(col).Name) = (drow(.Cols(col).Name))
                                    End If
                                Else
                                    .Item(i, .Cols(col).Name) = (drow(.Cols(col).Name))
                                End If
                        End Select

                    Next
                    PBAR.EditValue += 1
                    ' DoEvents keeps the progress bar painting; the load buttons are already
                    ' disabled so this cannot start a second load.
                    Application.DoEvents()
                Next
                .EndUpdate()

            End With

            LoadMySQLData = True
        Catch ex As Exception
            LoadMySQLData = False
            XtraMessageBox.Show("[LoadMySQLData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Process"

        End Try
    End Function

    ''' <summary>
    ''' Opens the .xls in BIFF8 format and reads only its first sheet. For each data row and column
    ''' it takes the header above the data, and if that header belongs to the structure copies the
    ''' cell text into the sheet grid column of the same name. A structure header with no grid
    ''' column aborts with a message and returns False, so comparison is skipped.
    ''' </summary>
    Private Function LoadXLData() As Boolean
        LoadXLData = False
        Dim strSQL As String = ""
        Dim i As Integer = 0
        Dim dt As New DataTable

        Dim xlBook As C1XLBook = Nothing
        Dim xlSheet As XLSheet

        Dim xlColHeader As String = ""
        Dim flxColIndex As Integer = 0
        Dim xlTotalColumns As Integer = 0
        Try


            '''''''''' Excel 


            xlBook = New C1XLBook()
            xlBook.Load(TXT_XL_PATH.Text, FileFormat.Biff8)
            xlSheet = xlBook.Sheets(0)

            PBAR.Properties.Maximum = xlSheet.Rows.Count
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Loading"

            xlTotalColumns = xlSheet.Columns.Count
            With FLX_XL
                .Rows.Count = 1
                .BeginUpdate()
                ' Header text is read from sheet row _XL_HDR_INDEX - 1, and cells are copied for
                ' the rows from _XL_HDR_INDEX on. For example, 100 sheet rows with a header index of
                ' 1 give 100 grid rows including the fixed row.
                .Rows.Count = xlSheet.Rows.Count - _XL_HDR_INDEX + 1
                For xrow As Integer = 0 To xlSheet.Rows.Count - 1
                    If xrow >= _XL_HDR_INDEX Then
                        i += 1
                        ' IsXLColSellected runs one query for each cell visited, so the query
                        ' count grows with rows times columns; for 200 data rows and 6 columns
                        ' that is over 1,200 queries.
                        For col As Integer = 0 To xlTotalColumns
                            xlColHeader = xlSheet(_XL_HDR_INDEX - 1, col).Text
                            If IsXLColSellected(xlColHeader) Then
                                flxColIndex = GetFlxColIndex(xlColHeader)
                                If flxColIndex >= 0 Then
                                    .Item(i, flxColIndex) = xlSheet(xrow, col).Text
                                Else
                                    PBAR.EditValue = 0
                                    XtraMessageBox.Show("Invalid Excel Column or Excel file reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    ' Leaving here still runs the Finally block, which resets the
                                    ' progress bar and disposes the workbook; the result stays
                                    ' False.
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                    PBAR.EditValue += 1
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With

            LoadXLData = True
        Catch ex As Exception
            LoadXLData = False
            XtraMessageBox.Show("[LoadXLData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Process"
            If Not IsNothing(xlBook) Then
                xlBook.Dispose()
            End If
            xlSheet = Nothing

        End Try
    End Function

    ''' <summary>
    ''' True when xlimpstruc has a row for the current structure with this xlfield; the query is
    ''' parameterized. Any error shows a message and leaves the result False, so the column is
    ''' skipped.
    ''' </summary>
    Private Function IsXLColSellected(ByVal xlColumn As String) As Boolean
        IsXLColSellected = False
        Dim strSQL As String = ""
        Dim mysqlRd As MySqlDataReader = Nothing
        Try
            ' first check the given xlcolumn is included in the selected set-up
            strSQL = "select xlfield from xlimpstruc where (iheader=@iheader) and (xlfield=@xlfield);"
            Using mysqlCmd As MySqlCommand = New MySqlCommand(strSQL, _CONN)
                mysqlCmd.Parameters.AddWithValue("@iheader", CMB_STRUCTRE.Text)
                mysqlCmd.Parameters.AddWithValue("@xlfield", xlColumn)
                mysqlRd = mysqlCmd.ExecuteReader()
            End Using
            IsXLColSellected = mysqlRd.HasRows
        Catch ex As Exception
            XtraMessageBox.Show("[IsXLColSellected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(mysqlRd) Then
                mysqlRd.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the first sheet grid column whose name equals the header, ignoring case, or -1 when
    ''' none does.
    ''' </summary>
    Private Function GetFlxColIndex(ByVal xlColHeader As String) As Integer
        GetFlxColIndex = -1
        Try


            For i = 0 To FLX_XL.Cols.Count - 1
                If FLX_XL.Cols(i).Name.ToUpper = xlColHeader.ToUpper Then
                    GetFlxColIndex = i
                    Exit For
                End If
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetFlxColIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only .xls files are offered because LoadXLData opens them as BIFF8. Load is enabled only
    ''' once a path is chosen; a cancelled dialog leaves the path and button as they were.
    ''' </summary>
    Private Sub BTN_BRO_XL_Click(sender As Object, e As EventArgs) Handles BTN_BRO_XL.Click

        Using xfd As New OpenFileDialog()
            xfd.Filter = "Excel 97-2003 files (*.xls)|*.xls"
            xfd.RestoreDirectory = True
            xfd.InitialDirectory = "c:\"
            xfd.Multiselect = False
            If xfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If xfd.FileName.Trim.Length > 0 Then
                    TXT_XL_PATH.Text = xfd.FileName
                    BTN_LOAD.Enabled = True
                Else
                    BTN_LOAD.Enabled = False
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Checks that a structure and a non-zero account are chosen, disables the buttons so DoEvents
    ''' inside the steps cannot start another load, clears the grid rows and runs the load-and-match
    ''' pipeline. Buttons, Save included, are re-enabled whether or not a step failed.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click

        If CMB_STRUCTRE.Text.Trim.Length > 0 Then
            If Val(TXT_ACCOUNT.Tag) = 0 Then XtraMessageBox.Show("Invalid reference of account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error) : TXT_ACCOUNT.SelectAll() : TXT_ACCOUNT.Focus() : Exit Sub

            Me.Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_BRO_XL.Enabled = False
            BTN_SAVE.Enabled = False

            TXT_XL_PATH.SelectAll()
            TXT_XL_PATH.Focus()

            FLX_MYSQL.Rows.Count = 1
            FLX_XL.Rows.Count = 1

            Me.Refresh()

            ' Suppresses cross-grid row syncing while the grids are rebuilt and matched.
            _PROSESSING = True

            If SetColumns() Then
                If LoadMySQLData() Then
                    If LoadXLData() Then
                        CompareData()
                        CalculateTotals()
                        Me.Refresh()
                    End If
                End If
            End If
            _PROSESSING = False
            BTN_LOAD.Enabled = True
            BTN_BRO_XL.Enabled = True
            BTN_SAVE.Enabled = True
            FLX_MYSQL.Select()
            FLX_MYSQL.Focus()
            Me.Refresh()
            Me.Cursor = Cursors.Default
        Else
            XtraMessageBox.Show("Invalid reference of structure.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CMB_STRUCTRE.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Key presses are handed to the account lister limited to bank accounts; LoadMySQLData and the
    ''' report read the chosen account id from TXT_ACCOUNT.Tag.
    ''' </summary>
    Private Sub TXT_ACCOUNT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress
        ' to get the account list 
        _MANAGEACLISTER.SelectAccount(e, MdiParent, Enumerations.ACCOUNTTYPES.BANK, TXT_ACCOUNT, e.KeyChar, 0, _COMPANYID, _CONN, Nothing, Nothing, Nothing, Nothing, 0, False, False, False, Nothing, Nothing)

    End Sub


    ''' <summary>
    ''' Runs MatchEntries for each sheet row whose ACDATE text is not empty, so blank or heading
    ''' rows are skipped, then sorts the sheet grid by id and the ledger grid by UNIQ, descending,
    ''' on the link columns MatchEntries fills.
    ''' </summary>
    Private Function CompareData() As Boolean
        CompareData = False
        Dim strSQL As String = ""
        Dim myQtrKey As String = ""
        Dim xlQtrKey As String = ""
        Dim myChkHz As String = ""
        Dim xlChkHz As String = ""
        Try
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Comparing"

            PBAR.Properties.Maximum = FLX_XL.Rows.Count - 1


            With FLX_XL
                For i As Integer = 1 To .Rows.Count - 1
                    If Not IsDBNull(.GetDataDisplay(i, "ACDATE")) Then
                        If .GetDataDisplay(i, "ACDATE").Trim.Length > 0 Then
                            MatchEntries(i)
                            PBAR.PerformStep()
                            Application.DoEvents()
                        End If
                    End If

                Next

            End With

            FLX_XL.Sort(SortFlags.Descending, FLX_XL.Cols("id").Index)
            FLX_MYSQL.Sort(SortFlags.Descending, FLX_MYSQL.Cols("uniq").Index)


        Catch ex As Exception
            XtraMessageBox.Show("[CompareData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Process"
        End Try
    End Function

    ''' <summary>
    ''' Compares one sheet row against every ledger row by building a text key for each side. Each
    ''' ledger row whose key equals the sheet key is coloured green, linked and ticked, so one sheet
    ''' row can pair with several ledger rows, the last pair setting the sheet id. The return value
    ''' reflects only the last ledger row compared.
    ''' </summary>
    Private Function MatchEntries(ByVal xlRow As Integer) As Boolean
        MatchEntries = False
        Dim strSQL As String = ""
        Dim myQtrKey As String = ""
        Dim xlQtrKey As String = ""
        Dim myChkHz As String = ""
        Dim xlChkHz As String = ""
        Dim strxlDate As String = ""
        Dim strmyDate As String = ""
        Try
            With FLX_MYSQL
                For i As Integer = 1 To .Rows.Count - 1
                    ' assign chek no if mysql is empty
                    If Val(.GetDataDisplay(i, "CHEQUENO")) = 0 Then
                        strxlDate = DateTime.Parse(FLX_XL.GetDataDisplay(xlRow, "ACDATE")).ToString("dd/MM/yy")
                        ' Sheet debit lines up with ledger credit: the sheet key is date, DR, CR
                        ' and the ledger key is date, CR, DR. A sheet DRAMOUNT of 150 with
                        ' CRAMOUNT 0 gives the suffix 150.000.00, as does a ledger CRAMOUNT of 150
                        ' with DRAMOUNT 0, so those rows pair when their dates agree.
                        xlQtrKey = strxlDate & Val(FLX_XL.GetDataDisplay(xlRow, "DRAMOUNT")).ToString("0.00") & Val(FLX_XL.GetDataDisplay(xlRow, "CRAMOUNT")).ToString("0.00")

                        strmyDate = DateTime.Parse(.GetDataDisplay(i, "ACDATE")).ToString("dd/MM/yy")
                        myQtrKey = strmyDate & Val(.GetDataDisplay(i, "CRAMOUNT")).ToString("0.00") & Val(.GetDataDisplay(i, "DRAMOUNT")).ToString("0.00")

                    Else
                        xlQtrKey = FLX_XL.GetDataDisplay(xlRow, "CHEQUENO").Trim.ToUpper & Val(FLX_XL.GetDataDisplay(xlRow, "DRAMOUNT")).ToString("0.00") & Val(FLX_XL.GetDataDisplay(xlRow, "CRAMOUNT")).ToString("0.00")
                        ' The ledger cheque number is padded with leading zeros to 16 digits (1234
                        ' becomes 0000000000001234) while the sheet value is only trimmed and
                        ' uppercased, so the sheet text has to be written in that 16-digit form to
                        ' pair.
                        xlChkHz = Format(Val(.GetDataDisplay(i, "CHEQUENO")), Replace(Space(16), " ", "0")).Trim.ToUpper
                        myQtrKey = xlChkHz & Val(.GetDataDisplay(i, "CRAMOUNT")).ToString("0.00") & Val(.GetDataDisplay(i, "DRAMOUNT")).ToString("0.00")

                    End If

                    If xlQtrKey.CompareTo(myQtrKey) = 0 Then
                        MatchEntries = True
                    Else
                        MatchEntries = False

                    End If

                    ' change to green.
                    If MatchEntries Then
                        .GetCellRange(i, 0, i, .Cols.Count - 1).StyleNew.ForeColor = Color.Green

                        FLX_XL.GetCellRange(xlRow, 0, xlRow, FLX_XL.Cols.Count - 1).StyleNew.ForeColor = Color.Green

                        ' The sheet row gets the ledger id and the ledger row gets its own id in
                        ' UNIQ; CalculateTotals, GetMatchedRowIndex, SelectMatchedXLData and
                        ' UpdateClearing all rely on these links.
                        FLX_XL.Item(xlRow, "id") = .GetDataDisplay(i, "id")
                        FLX_MYSQL.Item(i, "UNIQ") = .GetDataDisplay(i, "id")

                        .SetCellCheck(i, .Cols("TALLIED").Index, CheckEnum.Checked)
                        FLX_XL.SetCellCheck(xlRow, .Cols("TALLIED").Index, CheckEnum.Checked)
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[MatchEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' When the user moves to a row, selects the row in the other grid whose id display text is the
    ''' same, first one found. Ignored while a load runs. An unpaired sheet row has an empty id,
    ''' which no ledger row has, so the other grid stays where it was.
    ''' </summary>
    Private Sub GetMatchedRowIndex(ByVal iRow As Integer, ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim id As String = ""
        Try
            If _PROSESSING Then Exit Sub
            If iRow > 0 Then
                id = flxGrd.GetDataDisplay(iRow, "id")

                If flxGrd.Name.ToUpper = "FLX_MYSQL" Then
                    With FLX_XL
                        For i As Integer = 1 To .Rows.Count - 1
                            If .GetDataDisplay(i, "id") = id Then
                                .Row = i
                                Exit For
                            End If
                        Next
                    End With
                Else
                    With FLX_MYSQL
                        For i As Integer = 1 To .Rows.Count - 1
                            If .GetDataDisplay(i, "id") = id Then
                                .Row = i
                                Exit For
                            End If
                        Next
                    End With

                End If


            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetMatchedRowIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sums debit and credit for each grid, split into cleared (linked by matching) and uncleared,
    ''' and writes them into the total grids: row 0 uncleared, row 1 cleared, labels in column 0.
    ''' Ledger rows count as linked by UNIQ, sheet rows by id.
    ''' </summary>
    Private Sub CalculateTotals()
        Dim myDebit As Double = 0
        Dim myCredit As Double = 0

        Dim myClearedDebit As Double = 0
        Dim myClearedCredit As Double = 0
        Dim xlGarretraDebitIndex As Integer = 0
        Dim xlGarretraCreditIndex As Integer = 0
        Try

            ' agregate the debit and credit 
            With FLX_MYSQL

                For i As Integer = 1 To .Rows.Count - 1
                    For j As Integer = 0 To .Cols.Count - 1

                        Select Case .Cols(j).Name.ToUpper
                            Case "DRAMOUNT"
                                ' A ledger amount counts as cleared when matching linked its row,
                                ' giving UNIQ the row's id. Every other amount goes to the uncleared
                                ' totals.
                                If Val(.GetDataDisplay(i, "UNIQ")) <> 0 Then
                                    myClearedDebit += Val(.GetDataDisplay(i, j))
                                Else
                                    myDebit += Val(.GetDataDisplay(i, j))
                                End If
                            Case "CRAMOUNT"
                                If Val(.GetDataDisplay(i, "UNIQ")) <> 0 Then
                                    myClearedCredit += Val(.GetDataDisplay(i, j))
                                Else
                                    myCredit += Val(.GetDataDisplay(i, j))
                                End If
                        End Select
                    Next
                Next

            End With

            With FLX_MY_TOTAL
                .Item(0, 0) = "Un-Cleared:"
                .Item(0, "DRAMOUNT") = myDebit
                .Item(0, "CRAMOUNT") = myCredit

                .Item(1, 0) = "Cleared:"
                .Item(1, "DRAMOUNT") = myClearedDebit
                .Item(1, "CRAMOUNT") = myClearedCredit

            End With

            myDebit = 0
            myCredit = 0
            myClearedDebit = 0
            myClearedCredit = 0

            ' agregate the debit and credit in xl
            With FLX_XL

                For i As Integer = 1 To .Rows.Count - 1
                    For j As Integer = 0 To .Cols.Count - 1
                        ' Sheet columns are classed by name: one containing DR, DEBIT or WITHD is
                        ' debit, else one containing CR, CREDIT or DEPOS is credit, so DRAMOUNT is
                        ' debit and CRAMOUNT credit. Every matching column adds to its total, and
                        ' the last matching index is where the total is written.
                        If .Cols(j).Name.ToUpper.Contains("DR") Or .Cols(j).Name.ToUpper.Contains("DEBIT") Or .Cols(j).Name.ToUpper.Contains("WITHD") Then
                            xlGarretraDebitIndex = j

                            If Val(FLX_XL.GetDataDisplay(i, "id")) = 0 Then
                                myDebit += Val(.GetDataDisplay(i, j))
                            End If

                            If Val(FLX_XL.GetDataDisplay(i, "id")) <> 0 Then
                                myClearedDebit += Val(.GetDataDisplay(i, j))
                            End If


                        ElseIf .Cols(j).Name.ToUpper.Contains("CR") Or .Cols(j).Name.ToUpper.Contains("CREDIT") Or .Cols(j).Name.ToUpper.Contains("DEPOS") Then

                            xlGarretraCreditIndex = j

                            If Val(FLX_XL.GetDataDisplay(i, "id")) = 0 Then
                                myCredit += Val(.GetDataDisplay(i, j))
                            End If

                            If Val(FLX_XL.GetDataDisplay(i, "id")) <> 0 Then
                                myClearedCredit += Val(.GetDataDisplay(i, j))
                            End If

                        End If
                    Next
                Next

            End With

            ' assign the totals
            With FLX_XL_TOTAL
                .Item(0, 0) = "Un-Cleared:"
                .Item(0, xlGarretraDebitIndex) = myDebit
                .Item(0, xlGarretraCreditIndex) = myCredit

                .Item(1, 0) = "Cleared:"
                .Item(1, xlGarretraDebitIndex) = myClearedDebit
                .Item(1, xlGarretraCreditIndex) = myClearedCredit
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub FLX_MYSQL_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX_MYSQL.AfterRowColChange
        If FLX_MYSQL.Row > 0 Then
            GetMatchedRowIndex(FLX_MYSQL.Row, FLX_MYSQL)
        End If
    End Sub

    Private Sub FLX_XL_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX_XL.AfterRowColChange
        If FLX_XL.Row > 0 Then
            GetMatchedRowIndex(FLX_XL.Row, FLX_XL)
        End If
    End Sub

    ''' <summary>
    ''' After a successful update, offers the reconciliation report for the same account, date range
    ''' and companies, once the end date passes the validator's transaction date check.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If UpdateClearing() Then

            If XtraMessageBox.Show("Clearing data have been updated in your referred account successfully." & vbNewLine & "Do you want to see the reconciliation?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                If _VALIDATOR.ValidateTrasactionDate(TXT_TO_DATE.Text, _COMPANYID, _CONN, 0, False, False, True) Then
                    Me.Cursor = Cursors.WaitCursor
                    Dim myrec As New GARRETRA.Printing.xtraReconciliation(_Services.GetConnectedDatabaseName)
                    myrec.xShow(MdiParent, _COMPANYID, _USERID, CInt(Val(TXT_ACCOUNT.Tag)), TXT_FRM_DATE.Text, TXT_TO_DATE.Text, CStr(CMB_COMPANY.EditValue), _ACYEAR)
                    Me.Cursor = Cursors.Default
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' After a confirmation that defaults to No, writes each ticked sheet row's date as the
    ''' clearingdate of the ledger row whose trnasid is in that sheet row's id. Statements are sent
    ''' in batches of 50 with a commit, so 120 ticked rows go as 50, 50 and 20. Declining or any
    ''' error returns False; batches already sent stay committed.
    ''' </summary>
    Private Function UpdateClearing() As Boolean
        UpdateClearing = False
        Dim strSQL As String = ""
        Dim TransID As Integer = 0
        Dim ClearingDate As String = ""

        ' The sheet column whose UserData is AcDate holds the date written as the clearing date; 0
        ' is used when none is found.
        Dim col As Integer = GetXLColumnIndex("AcDate")
        Dim i As Integer = 0

        Try
            PBAR.EditValue = 0


            If XtraMessageBox.Show("Are you sure you want to update clearing data?", My.Application.Info.Title & " - Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                LAYCTRLITM_PMSG.Text = "Updating"
                With FLX_XL
                    PBAR.Properties.Maximum = .Rows.Count
                    For xrow As Integer = 1 To .Rows.Count - 1
                        ' getting the tallied checked.
                        If .GetCellCheck(xrow, .Cols("TALLIED").Index) = CheckEnum.Checked Then
                            ' only assign the tallied value just after get togaleter all values and 
                            ' update records.
                            TransID = Val(.GetDataDisplay(xrow, "id"))
                            ' The sheet date text is parsed and rewritten as yyyy/MM/dd for SQL.
                            ClearingDate = DateTime.Parse(.GetDataDisplay(xrow, col)).ToString("yyyy/MM/dd")

                            strSQL &= "update garretra set clearingdate='" & ClearingDate & "' where (trnasid=" & TransID & ");"
                            i += 1
                            ' Flushes once 50 statements have built up, then starts a new batch.
                            If Not i < 50 Then
                                strSQL &= " commit;"
                                _Services.ExecuteQuery(strSQL, True, _CONN)
                                i = 0
                                strSQL = ""
                            End If

                        End If
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    Next
                End With
                ' Sends the last partial batch, if any.
                If strSQL.Length > 0 Then
                    strSQL &= " commit;"
                    _Services.ExecuteQuery(strSQL, True, _CONN)
                End If
                UpdateClearing = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateClearing]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            LAYCTRLITM_PMSG.Text = "Process"
        End Try
    End Function

    ''' <summary>
    ''' Finds the sheet grid column by its ledger field name in UserData, ignoring case; returns 0
    ''' when no column matches.
    ''' </summary>
    Private Function GetXLColumnIndex(ByVal garretraColumn As String) As Integer
        GetXLColumnIndex = 0
        Try
            With FLX_XL
                For i As Integer = 0 To .Cols.Count - 1
                    If (CType(.Cols(i), RowCol).UserData).ToString.ToUpper = garretraColumn.ToUpper Then
                        GetXLColumnIndex = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetXLColumnIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' F9 closes, Ctrl+S saves and F5 loads, each only with exactly those modifiers held.
    ''' </summary>
    Private Sub xtraXLDataCompfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            Me.BTN_CLOSE.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            Me.BTN_SAVE.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            Me.BTN_LOAD.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Counts sheet rows whose id equals the given id; each time the count passes 1 that sheet row
    ''' and the given ledger row turn red and the count restarts. For ids in rows 2, 5 and 9 only
    ''' row 5 turns red.
    ''' </summary>
    Private Sub dd(ByVal id As Integer, ByVal irow As Integer)
        Dim il As Integer = 0
        Try


            With FLX_XL
                For xrow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(xrow, "id")) = id Then
                        il += 1
                    End If
                    If il > 1 Then
                        .GetCellRange(xrow, 0, xrow, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                        FLX_MYSQL.GetCellRange(irow, 0, irow, FLX_MYSQL.Cols.Count - 1).StyleNew.ForeColor = Color.Red
                        il = 0
                    End If

                Next

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[dd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the TALLIED cells of the ledger grid can be edited.
    ''' </summary>
    Private Sub FLX_MYSQL_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_MYSQL.BeforeEdit
        If FLX_MYSQL.Cols(e.Col).Name.ToUpper = "TALLIED" Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors a tick or untick on a ledger row onto the sheet row linked through this row's UNIQ.
    ''' </summary>
    Private Sub FLX_MYSQL_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_MYSQL.AfterEdit
        If FLX_MYSQL.Cols(e.Col).Name.ToUpper = "TALLIED" Then
            Dim uniq As Integer = FLX_MYSQL.Item(e.Row, "UNIQ")
            If FLX_MYSQL.GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                ' get matched row index for both xl and mysql gird and select
                SelectMatchedXLData(True, uniq)

            Else
                SelectMatchedXLData(False, uniq)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets or clears TALLIED on the first sheet row whose id equals the given id; UpdateClearing
    ''' reads that check, so this decides which pairs are written.
    ''' </summary>
    Private Sub SelectMatchedXLData(ByVal check As Boolean, ByVal id As Integer)
        Dim myTransID As Integer = 0

        Try


            With FLX_XL
                For i As Integer = 1 To .Rows.Count - 1
                    myTransID = CInt(.Item(i, "id"))
                    If myTransID = id Then
                        If check Then
                            .SetCellCheck(i, .Cols("TALLIED").Index, CheckEnum.Checked)
                        Else
                            .SetCellCheck(i, .Cols("TALLIED").Index, CheckEnum.Unchecked)
                        End If
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SelectMatchedXLData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
