' Shows the add/less master records of a MySQL database in a C1FlexGrid, where rows are edited in
' place and saved as soon as a cell edit ends. The constructor opens one connection that every
' query shares. xShow then builds the grid through SetCtrl and LoadSourceValues, and each change
' to the search box reloads rows through LoadMaster. FLX_AfterEdit checks names for duplicates,
' lets an account be picked from a lister, rebuilds the row's formula through GenerateFormula and
' Bifurcate, and calls SaveData. DeleteData refuses rows that bill transactions refer to, and
' closing the form releases the helpers and closes the connection.
Imports System.Windows.Forms
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Listers
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Public Class xtraAddLessShort
    ''' <summary>
    ''' The one connection opened in the constructor and passed to every query, lister and save
    ''' call. CloseMe closes it when the form closes.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As Fetch
    Private _COMN As comfunc
    Private _DATASAVE As DataSaver
    ''' <summary>
    ''' Company id set by xShow. It is only forwarded to the account lister in FLX_AfterEdit.
    ''' </summary>
    Private _COMPANYID As Integer

#Region "Shortcut Properties - Win Form"
    ''' <summary>
    ''' Holds the grid column index of each field so that code can address cells by name. SetCtrl
    ''' assigns indexes 0 to 14, which must stay in step with Cols.Count = 15 there.
    ''' </summary>
    Private Structure ColumnMap
        Dim TRNASID As Integer
        Dim ALDESCPTN As Integer
        Dim ALREMARK As Integer
        Dim ALBEHAVIOR As Integer
        Dim ALSOURCEVAL As Integer
        Dim ALOUTPUT As Integer
        Dim RATEAMOUNT As Integer
        Dim RNDMODE As Integer
        Dim RMDDESML As Integer
        Dim ALACPOSTING As Integer
        Dim ALCALWITHBILLAMT As Integer
        Dim ACCOUNT As Integer
        Dim ACTRNASID As Integer
        Dim ALFORMULA As Integer
        ''' <summary>
        ''' Hidden copy of the description as it was loaded. It is used to restore the name when an
        ''' edit is rejected as empty or duplicate.
        ''' </summary>
        Dim ALDESC_TEMP As Integer
    End Structure

    ''' <summary>
    ''' Column map for FLX. SetCtrl fills it before any other grid access.
    ''' </summary>
    Private _fols As ColumnMap
#End Region

    ''' <summary>
    ''' Creates the helpers and tries to open the connection at once. The database name picks the
    ''' connection string through Fetch.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _COMPANYID = 0
        _COMN = New comfunc
        _DATASAVE = New DataSaver
        _Services = New Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)

        ' If the connection cannot be opened, the reason is shown to the user and xShow closes
        ' the form instead of showing it.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'Secure Closing
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _DATASAVE = Nothing
            Me.Dispose(True)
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
    'This is Central Function. Setup the control here
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            With _fols
                .TRNASID = 0
                .ALDESCPTN = 1
                .ALREMARK = 2
                .ALBEHAVIOR = 3
                .ALSOURCEVAL = 4
                .ALOUTPUT = 5
                .RATEAMOUNT = 6
                .RNDMODE = 7
                .RMDDESML = 8
                .ALACPOSTING = 9
                .ALCALWITHBILLAMT = 10
                .ACCOUNT = 11
                .ACTRNASID = 12
                .ALFORMULA = 13
                .ALDESC_TEMP = 14
            End With
            With FLX
                .SelectionMode = SelectionModeEnum.Cell
                ' Only the fixed header row is left here; LoadMaster adds the data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Fifteen columns, one per ColumnMap field. ALDESC_TEMP at index 14 gets no
                ' caption because it is hidden.
                .Cols.Count = 15
                .Cols.Fixed = 0

                .Rows(0).StyleNew.WordWrap = True
                .Rows(0).Height = 50
                
                .Cols(_fols.TRNASID).Caption = "TRNASID"
                .Cols(_fols.ALDESCPTN).Caption = "PARTICULARS"
                .Cols(_fols.ALREMARK).Caption = "REMARK"
                .Cols(_fols.ALBEHAVIOR).Caption = "TYPE"
                .Cols(_fols.ALSOURCEVAL).Caption = "ON AMOUNT"
                .Cols(_fols.ALOUTPUT).Caption = "MODE"
                .Cols(_fols.RATEAMOUNT).Caption = "RATE/AMT"
                .Cols(_fols.RNDMODE).Caption = "ROUND"
                .Cols(_fols.RMDDESML).Caption = "DECIMAL"
                .Cols(_fols.ALACPOSTING).Caption = "POST IN A/C."
                .Cols(_fols.ALCALWITHBILLAMT).Caption = "ADJ. NET AMOUNT"
                .Cols(_fols.ACCOUNT).Caption = "REFERENCE ACCOUNT"
                .Cols(_fols.ACTRNASID).Caption = "ACTRNASID"
                .Cols(_fols.ALFORMULA).Caption = "ALFORMULA"

                .Cols(_fols.TRNASID).Width = 10
                .Cols(_fols.ALDESCPTN).Width = 100
                .Cols(_fols.ALREMARK).Width = 150
                .Cols(_fols.ALBEHAVIOR).Width = 70
                .Cols(_fols.ALSOURCEVAL).Width = 100
                .Cols(_fols.ALOUTPUT).Width = 90
                .Cols(_fols.RATEAMOUNT).Width = 80
                .Cols(_fols.RNDMODE).Width = 80
                .Cols(_fols.RMDDESML).Width = 65
                .Cols(_fols.ALACPOSTING).Width = 50
                .Cols(_fols.ALCALWITHBILLAMT).Width = 60
                .Cols(_fols.ACCOUNT).Width = 150
                .Cols(_fols.ACTRNASID).Width = 10
                .Cols(_fols.ALFORMULA).Width = 10

                ' The ids, the formula and the copy of the original name stay in each row for
                ' saving and checking, but are not displayed.
                .Cols(_fols.TRNASID).Visible = False
                .Cols(_fols.ALFORMULA).Visible = False
                .Cols(_fols.ACTRNASID).Visible = False
                .Cols(_fols.ALDESC_TEMP).Visible = False

                ' The TYPE choices. Under DEFAULT mode, GenerateFormula builds a formula for only
                ' some of these types; under PERCENTAGE it builds one for any type.
                .Cols(_fols.ALBEHAVIOR).ComboList = "ADD|LESS|TDS|RGB|RGP|VAT|CST|EXCESS|EXCISE|EDUC|HEDUC|STAX|INTEREST|ADVANCE|VAN|COM|IGST|CGST|SGST|GCESS|KFCES|BROK|TCS|BOXLESS"
                .Cols(_fols.ALOUTPUT).ComboList = "DEFAULT|PERCENTAGE"
                .Cols(_fols.RNDMODE).ComboList = "NONE|ROUND-OFF|ROUND-UP"

                ' Decimal places are picked from 0 to 5 and stored as an integer.
                .Cols(_fols.RMDDESML).DataType = GetType(Integer)
                .Cols(_fols.RMDDESML).Format = "0"
                .Cols(_fols.RMDDESML).ComboList = "0|1|2|3|4|5"

                ' Boolean columns show as check boxes, which SaveData reads back with
                ' GetCellCheck.
                .Cols(_fols.ALACPOSTING).DataType = GetType(Boolean)
                .Cols(_fols.ALCALWITHBILLAMT).DataType = GetType(Boolean)

                .Cols(_fols.RATEAMOUNT).DataType = GetType(Double)
                .Cols(_fols.RATEAMOUNT).Format = "0.000"
            End With
            _Services.SetFlexGridAppearance(Me, New Color, 0, TextAlignEnum.LeftCenter)

            ' Must run after the grid is set up, because it overwrites the ON AMOUNT ComboList.
            LoadSourceValues()
            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Gives the PARTICULARS column whatever width the other visible columns leave, less 20 pixels
    ''' of margin. With the widths set in SetCtrl, the other visible columns total 895, so a
    ''' 1200-pixel grid gives PARTICULARS 285. Any error is ignored.
    ''' </summary>
    Private Sub SetColWidth()
        Dim iWidth As Integer = 0
        Try
            With FLX
                For colIndex As Integer = 0 To .Cols.Count - 1
                    If .Cols(colIndex).Visible = True Then
                        If colIndex <> _fols.ALDESCPTN Then
                            iWidth = iWidth + .Cols(colIndex).Width
                        End If
                    End If
                Next
                .Cols(_fols.ALDESCPTN).Width = .Width - iWidth - 20
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Entry point. Sets the MDI parent and the company, then shows the form only if the
    ''' constructor opened the connection and SetCtrl succeeded.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer)
        Me.Text = "Add/Less Master"
        Me.MdiParent = parant
        _COMPANYID = CompanyID

        ' Because of AndAlso, SetCtrl does not run at all when the connection is not open.
        If _CONN.State = ConnectionState.Open AndAlso SetCtrl() Then
            TXT_SERACH.Text = ""
            Call Me.Show()
            ' Runs after Show, so the fit uses the grid width of the displayed form.
            SetColWidth()
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid with the add/less rows whose description matches SearchText, joined to the
    ''' account name and ordered by description. With contains search checked, ab matches any
    ''' description containing ab; otherwise it matches only descriptions that start with ab. An
    ''' empty SearchText matches every row in both modes. Both callers ignore the return value.
    ''' </summary>
    Private Function LoadMaster(ByVal SearchText As String) As Boolean
        LoadMaster = False
        Dim sSQL As String = ""
        Dim dtSet As New DataTable
        Dim xRow As Integer = 0
        Try
            If CHK_CON_SRCH.Checked Then
                ' IFNULL with SPACE(1) gives rows without a matching account a single space in the
                ' account column instead of null.
                sSQL = "select ifnull(accountmaster.acname,space(1)) as account,addless_master.* from addless_master left join accountmaster on (accountmaster.trnasid=addless_master.actrnasid) where (addless_master.aldescptn like '%" & MySqlHelper.EscapeString(SearchText) & "%') order by addless_master.aldescptn;"
            Else
                sSQL = "select ifnull(accountmaster.acname,space(1)) as account,addless_master.* from addless_master left join accountmaster on (accountmaster.trnasid=addless_master.actrnasid) where (addless_master.aldescptn like '" & MySqlHelper.EscapeString(SearchText) & "%') order by addless_master.aldescptn;"
            End If

            dtSet = _COMN.GetData(sSQL, _CONN, False)
            With FLX
                ' Clearing to the header row first means a search with no hits leaves the grid
                ' empty.
                .Rows.Count = 1
                ' Suspends repainting while rows are filled. The EndUpdate in Finally pairs with
                ' it even if filling throws.
                .BeginUpdate()
                If dtSet.Rows.Count > 0 Then
                    ' Grid row n holds table row n-1, because row 0 is the header.
                    .Rows.Count = dtSet.Rows.Count + 1
                    For Each dRow As DataRow In dtSet.Rows
                        xRow = xRow + 1
                        .Item(xRow, _fols.TRNASID) = Val(dRow("TRNASID"))
                        .Item(xRow, _fols.ALDESCPTN) = dRow("ALDESCPTN").ToString.ToUpper
                        ' Copies the loaded name into the hidden column so that FLX_AfterEdit can
                        ' restore it.
                        .Item(xRow, _fols.ALDESC_TEMP) = dRow("ALDESCPTN").ToString.ToUpper
                        .Item(xRow, _fols.ALREMARK) = dRow("ALREMARK").ToString.ToUpper
                        .Item(xRow, _fols.ALBEHAVIOR) = dRow("ALBEHAVIOR").ToString.ToUpper
                        .Item(xRow, _fols.ALSOURCEVAL) = dRow("ALSOURCEVAL").ToString.ToUpper
                        .Item(xRow, _fols.ALOUTPUT) = dRow("ALOUTPUT").ToString.ToUpper
                        ' Val reads the leading number of the value, so 5.5 shows as 5.500.
                        .Item(xRow, _fols.RATEAMOUNT) = Val(dRow("RATEAMOUNT")).ToString("0.000")
                        .Item(xRow, _fols.RNDMODE) = dRow("RNDMODE").ToString.ToUpper
                        .Item(xRow, _fols.RMDDESML) = Val(dRow("RMDDESML")).ToString("0")
                        ' A stored 1 means on; any other value leaves the box unchecked.
                        If Val(dRow("ALACPOSTING")) = 1 Then
                            .SetCellCheck(xRow, _fols.ALACPOSTING, CheckEnum.Checked)
                        Else
                            .SetCellCheck(xRow, _fols.ALACPOSTING, CheckEnum.Unchecked)
                        End If
                        If Val(dRow("ALCALWITHBILLAMT")) = 1 Then
                            .SetCellCheck(xRow, _fols.ALCALWITHBILLAMT, CheckEnum.Checked)
                        Else
                            .SetCellCheck(xRow, _fols.ALCALWITHBILLAMT, CheckEnum.Unchecked)
                        End If
                        .Item(xRow, _fols.ACCOUNT) = dRow("ACCOUNT")
                        .Item(xRow, _fols.ACTRNASID) = Val(dRow("ACTRNASID"))
                        .Item(xRow, _fols.ALFORMULA) = dRow("ALFORMULA")
                    Next
                    ' Puts the cursor in the PARTICULARS column after a load that found rows.
                    FLX.Col = _fols.ALDESCPTN
                Else
                End If
            End With
        Catch ex As Exception
            LoadMaster = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX.EndUpdate()
            If Not IsNothing(dtSet) Then dtSet.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Every close path, including BTN_CLOSE and F9, ends here, so the connection gets closed.
    ''' </summary>
    Private Sub xtraItemShort_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Form-level shortcuts: F3 focuses the search box, Shift+F3 toggles contains search, Ctrl+D
    ''' deletes, Ctrl+S saves, F9 closes and Escape clicks BTN_BACK. Each shortcut needs its exact
    ''' set of modifier keys, so Ctrl+F3, for example, does nothing.
    ''' </summary>
    Private Sub xtraItemShort_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Search
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.F3 Then
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If
        'Contains Search
        If e.Alt = False And e.Shift = True And e.Control = False And e.KeyCode = Keys.F3 Then
            CHK_CON_SRCH.Checked = Not CHK_CON_SRCH.Checked
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If
        'Delete
        If e.Alt = False And e.Shift = False And e.Control = True And e.KeyCode = Keys.D Then
            BTN_DEL.PerformClick()
        End If
        'Save
        If e.Alt = False And e.Shift = False And e.Control = True And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        'Close
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        'Back
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Each change to the search text runs a new query, so typing filters the grid as the user
    ''' goes.
    ''' </summary>
    Private Sub TXT_SERACH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SERACH.EditValueChanged
        LoadMaster(TXT_SERACH.Text)
    End Sub

    ''' <summary>
    ''' Up and Down move the grid's current row while focus stays in the search box. Marking these
    ''' keys as handled stops the text box from acting on them. Enter moves focus into the grid, on
    ''' the PARTICULARS column.
    ''' </summary>
    Private Sub TXT_SERACH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SERACH.KeyDown
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Up Then
            e.Handled = True
            ' Row 1 is the first data row, so Up never lands on the header.
            If FLX.Row > 1 Then
                With FLX
                    .Row = .Row - 1
                End With
            End If
        End If
        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Down Then
            e.Handled = True
            ' Stops at the last grid row.
            If FLX.Row < (FLX.Rows.Count - 1) Then
                With FLX
                    .Row = .Row + 1
                End With
            End If
        End If

        If e.Alt = False And e.Shift = False And e.Control = False And e.KeyCode = Keys.Enter Then
            FLX.Select()
            FLX.Focus()
            FLX.Col = _fols.ALDESCPTN
        End If
    End Sub

    ''' <summary>
    ''' Runs after any cell edit. Depending on the column, it checks the name or looks up an
    ''' account, and it moves the cursor on. It then rebuilds the row's formula and saves the row,
    ''' so every edit is stored at once.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _fols.ALDESCPTN
                    ' An empty name is refused, and the name from the hidden copy is put back; for
                    ' a row loaded from the database, that is its old name.
                    If .GetDataDisplay(e.Row, _fols.ALDESCPTN).Trim.Length = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Add/Less name should be specified.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Item(e.Row, e.Col) = .GetDataDisplay(e.Row, _fols.ALDESC_TEMP)
                    Else
                        ' A name already used by another record is reverted and the cursor stays
                        ' in the column. A unique name moves the cursor to the next column.
                        If IsAddLessExist(True) = True Then
                            .Item(e.Row, e.Col) = .Item(e.Row, _fols.ALDESC_TEMP)
                            .Col = e.Col
                        Else
                            .Col = e.Col + 1
                        End If
                    End If
                Case _fols.ACCOUNT
                    Dim _dtAccount As New DataTable
                    ' The typed text is passed to the account lister as its starting search. A
                    ' returned table supplies the account name and id.
                    Dim AcModule As New acLister(_CONN)
                    Try
                        _dtAccount = AcModule.xShow(Me.MdiParent, .GetDataDisplay(e.Row, e.Col), ACCOUNTTYPES.All, 0, _COMPANYID, True, 0, "")
                        If IsNothing(_dtAccount) = False Then
                            ' If the lister returns several rows, the last one wins, because each
                            ' row overwrites the same cells.
                            For Each dRow As DataRow In _dtAccount.Rows
                                .Item(e.Row, e.Col) = dRow("PARTY")
                                .Item(e.Row, _fols.ACTRNASID) = Val(dRow("P_ID"))
                            Next
                            ' Saves the row with the chosen account here. The row is saved again
                            ' after the Select, once the formula has been rebuilt.
                            Call SaveData(True)
                            ' On the last row, focus moves to the save button; otherwise it moves
                            ' to the next row's name.
                            If e.Row = (.Rows.Count - 1) Then
                                BTN_SAVE.Select()
                                BTN_SAVE.Focus()
                            Else
                                .Row = e.Row + 1
                                .Col = _fols.ALDESCPTN
                            End If
                        End If
                    Catch ex As Exception
                        DevExpress.XtraEditors.XtraMessageBox.Show("[Select Account]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        If IsNothing(_dtAccount) = False Then _dtAccount.Dispose()
                    End Try
                Case Else
                    .Col = e.Col + 1
            End Select

            ' The formula depends on MODE, TYPE and ON AMOUNT. It is rebuilt after every edit
            ' rather than only when those columns change.
            .Item(e.Row, _fols.ALFORMULA) = GenerateFormula(e.Row)
            ' SaveData receives the literal True through ByRef, and its update flag is not read
            ' here.
            Call SaveData(True)
        End With
    End Sub

    ''' <summary>
    ''' Blocks editing of every column except PARTICULARS until the row has a name, so a row gets
    ''' its name before any other value.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        If e.Col <> _fols.ALDESCPTN Then
            e.Cancel = (FLX.GetDataDisplay(e.Row, _fols.ALDESCPTN).Trim.Length = 0)
        End If
    End Sub

    ''' <summary>
    ''' Checks the current row's name against other records, leaving out the row's own id so that
    ''' re-saving an unchanged name is not a clash. A new row has id 0, so it is compared with every
    ''' record whose id is not 0. Any error counts as a clash, which makes FLX_AfterEdit revert the
    ''' name.
    ''' </summary>
    Private Function IsAddLessExist(ByVal ShowMsg As Boolean) As Boolean
        IsAddLessExist = True
        Dim sSQL As String = ""
        ' Reads FLX.Row rather than an edited-row argument, so it relies on the current row being
        ' the row just edited.
        Dim RowTranID As Integer = FLX.Item(FLX.Row, _fols.TRNASID)
        Dim RowAddLess As String = FLX.Item(FLX.Row, _fols.ALDESCPTN)
        Dim Row_TempAddLess As String = FLX.Item(FLX.Row, _fols.ALDESC_TEMP)
        Try
            ' Compares the exact name text. Whether case matters depends on the MySQL collation of
            ' the column.
            sSQL = "select * from addless_master where (ALDescptn='" & MySqlHelper.EscapeString(RowAddLess) & "') and (trnasid<>" & CStr(RowTranID) & ");"
            IsAddLessExist = _COMN.GetData(sSQL, _CONN, False).Rows.Count > 0
            If IsAddLessExist = True Then
                If ShowMsg Then DevExpress.XtraEditors.XtraMessageBox.Show(RowAddLess.ToUpper & " already exist. You can't change " & Row_TempAddLess.ToUpper, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            IsAddLessExist = True
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAddLessExist]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub xtraItemShort_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Refits PARTICULARS whenever the form size changes.
        SetColWidth()
    End Sub


    ''' <summary>
    ''' SaveData sets bFlg to True when the row already had an id, which chooses between the updated
    ''' and added messages. When SaveData returns False, no message is shown here.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim bFlg As Boolean = False
        If SaveData(bFlg) Then
            If bFlg = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Data have been updated successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Data have been added successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            BTN_DEL.Enabled = True
            BTN_SAVE.Enabled = True
            Application.DoEvents()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current record and reloads the full list. The cursor then goes to the same row
    ''' number, or to the last row if the list got shorter. For example, deleting row 5 of 5 data
    ''' rows leaves 4, so the cursor moves to row 4.
    ''' </summary>
    Private Sub BTN_DEL_Click(sender As Object, e As EventArgs) Handles BTN_DEL.Click
        Dim iRow As Integer = FLX.Row
        ' Row 0 is the header and -1 means no selection; in both cases there is nothing to delete.
        If iRow <= 0 Then Exit Sub
        If DeleteData() Then
            ' The reload uses an empty search, so the grid shows all records whatever the search
            ' box holds.
            LoadMaster("")
            If iRow > (FLX.Rows.Count - 1) Then
                FLX.Row = (FLX.Rows.Count - 1)
            Else
                FLX.Row = iRow
            End If
            FLX.Select()
            FLX.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds the ON AMOUNT choices: five fixed bases, then the name of every add/less record in
    ''' upper case, so one add/less can be computed on another. It runs only from SetCtrl, so names
    ''' added later appear only after the form is reopened.
    ''' </summary>
    Private Sub LoadSourceValues()
        Dim sSQL As String = ""
        Dim dtSet As New DataTable
        Dim sSrcValue As String = "ON AMOUNT|GROSS AMOUNT|ON PIECES|ON QUANTITY|CHALLAN AMT|"
        Try
            sSQL = "select aldescptn from addless_master order by aldescptn;"
            dtSet = _COMN.GetData(sSQL, _CONN, False)
            For Each dRow As DataRow In dtSet.Rows
                sSrcValue = sSrcValue & dRow("aldescptn").ToString.ToUpper & "|"
            Next
            FLX.Cols(_fols.ALSOURCEVAL).ComboList = sSrcValue
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadSourceValues]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtSet.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current grid row through DataSaver.SaveAddLessMaster, passing the row's id.
    ''' Update is True when that id is above 0. The result is True only when the saver returns a
    ''' positive id. The buttons are disabled during the call and re-enabled in Finally.
    ''' </summary>
    Private Function SaveData(ByRef Update As Boolean) As Boolean
        SaveData = False
        Dim iRow As Integer = FLX.Row
        Dim retValue As Long = 0
        Try
            BTN_DEL.Enabled = False
            BTN_SAVE.Enabled = False
            ' DoEvents lets the disabled buttons repaint before the save runs.
            Application.DoEvents()
            With FLX
                retValue = .Item(iRow, _fols.TRNASID)
                Update = (retValue > 0)
                If .GetDataDisplay(iRow, _fols.ALDESCPTN).Trim.Length > 0 Then
                    ' The check boxes go as the strings 1 and 0, and the account id and decimals
                    ' go through Val. Every other value goes as displayed text.
                    retValue = _DATASAVE.SaveAddLessMaster(retValue, .GetDataDisplay(iRow, _fols.ALDESCPTN), .GetDataDisplay(iRow, _fols.RATEAMOUNT), .GetDataDisplay(iRow, _fols.ALOUTPUT),
                                                               .GetDataDisplay(iRow, _fols.ALBEHAVIOR), Val(.GetDataDisplay(iRow, _fols.ACTRNASID)), .GetDataDisplay(iRow, _fols.ALFORMULA), .GetDataDisplay(iRow, _fols.ALSOURCEVAL),
                                                               IIf(.GetCellCheck(iRow, _fols.ALACPOSTING) = CheckEnum.Checked, "1", "0"), IIf(.GetCellCheck(iRow, _fols.ALCALWITHBILLAMT) = CheckEnum.Checked, "1", "0"),
                                                               _CONN, .GetDataDisplay(iRow, _fols.ALREMARK), .GetDataDisplay(iRow, _fols.RNDMODE), Val(.GetDataDisplay(iRow, _fols.RMDDESML)))

                    SaveData = (retValue > 0)
                    FLX.Select()
                    FLX.Focus()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Add/Less Item.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_DEL.Enabled = True
            BTN_SAVE.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. A cancel, a refusal or an error
    ''' returns False, so BTN_DEL_Click skips the reload.
    ''' </summary>
    Private Function DeleteData() As Boolean
        DeleteData = False
        Dim sSQL As String = ""
        Dim iAddLessID As Integer = 0
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this Add/Less?", My.Application.Info.Title & " - Confirm Delete", Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                With FLX
                    ' The current row is deleted only if no bill transaction refers to it.
                    ' DeleteData reports the result of the last delete that was run.
                    For Each iRow As Row In New Row() {.Rows(.Row)}
                        ' The id is read from the displayed text through Val, so a row that was
                        ' never saved gives 0.
                        iAddLessID = Val(FLX.GetDataDisplay(iRow.Index, _fols.TRNASID))
                        If SearchItemtransactions(iAddLessID) Then

                        Else
                            ' The statement carries its own commit after the delete.
                            sSQL = "delete from addless_master where (trnasid=" & iAddLessID & "); commit;"
                            DeleteData = _Services.ExecuteQuery(sSQL, True, _CONN)
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            DeleteData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when bill_add_less_trans has any entry whose ALTransID equals the id, and tells
    ''' the user why. An error also returns True, so a failed check blocks the delete.
    ''' </summary>
    Private Function SearchItemtransactions(ByVal ID As Integer) As Boolean
        SearchItemtransactions = False
        Try
            If _Services.EntryExist("bill_add_less_trans", "ALTransID", CStr(ID), _CONN, False) > 0 Then
                SearchItemtransactions = True
                DevExpress.XtraEditors.XtraMessageBox.Show("Could not delete this Add/Less. It is transacting with Bills.", My.Application.Info.Title & " - Could not delete", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                SearchItemtransactions = False
            End If
        Catch ex As Exception
            SearchItemtransactions = True
            DevExpress.XtraEditors.XtraMessageBox.Show("[SearchItemtransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a semicolon-separated formula for a row from MODE, TYPE and ON AMOUNT: the base from
    ''' Bifurcate, then an operator, then RateAmount. For example, DEFAULT with ADD on ON AMOUNT
    ''' gives OnAmount;+;RateAmount, and PERCENTAGE on GROSS AMOUNT gives Amount;*;RateAmount;/;100.
    ''' Types not listed under DEFAULT, such as TDS, give an empty formula, and so does an empty
    ''' MODE.
    ''' </summary>
    Private Function GenerateFormula(ByVal iRow As Integer) As String
        Dim myFormula As String = ""
        Dim cAddLessFor As String = ""
        Dim cAddLessType As String = ""
        Dim cOnAmount As String = ""

        Try
            With FLX
                cAddLessType = .GetDataDisplay(iRow, _fols.ALOUTPUT).ToUpper
                cAddLessFor = .GetDataDisplay(iRow, _fols.ALBEHAVIOR).ToUpper
                cOnAmount = .GetDataDisplay(iRow, _fols.ALSOURCEVAL).ToUpper
            End With
            Select Case cAddLessType
                Case "DEFAULT"
                    'Formula will be GROSSAMOUNT.ONAMOUNT;+;RateAmount
                    Select Case cAddLessFor
                        ' These types give a plus formula; the types in the next case give a minus
                        ' formula.
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            myFormula = Bifurcate(cOnAmount) & ";" & "+" & ";" & "RateAmount"
                        Case "LESS", "RGP", "RGB"
                            myFormula = Bifurcate(cOnAmount) & ";" & "-" & ";" & "RateAmount"
                    End Select
                Case "PERCENTAGE"
                    ' Formula will be GROSSAMOUNT.ONAMOUNT;*;RateAmount;/;100
                    myFormula = Bifurcate(cOnAmount) & ";" & "*" & ";" & "RateAmount" & ";" & "/" & ";" & "100"
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateFormula]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return myFormula
    End Function

    ''' <summary>
    ''' Maps an ON AMOUNT choice to the field name used in formulas, comparing in upper case: ON
    ''' AMOUNT gives OnAmount and GROSS AMOUNT gives Amount. A value with no case of its own, such
    ''' as another add/less name, is returned unchanged, so the formula refers to that add/less by
    ''' name.
    ''' </summary>
    Private Function Bifurcate(ByVal SourceString As String) As String
        Dim ReturnString As String = ""
        Try
            Select Case SourceString.ToUpper
                Case "On Amount".ToUpper
                    ReturnString = "OnAmount"
                Case "Gross Amount".ToUpper
                    ReturnString = "Amount"
                Case "Pieces".ToUpper
                    ReturnString = "Pieces"
                Case "Cut".ToUpper
                    ReturnString = "Cut"
                Case "Quantity".ToUpper
                    ReturnString = "Cut"
                Case Else
                    ' Unmatched text keeps its original case, because ToUpper is applied only to
                    ' the comparison.
                    ReturnString = SourceString
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Bifurcate]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ReturnString
    End Function

End Class
