' Copies pending fee receipts from the previous year's database into the current one and can later
' remove receipts copied that way. The user picks accounts, and LoadReceipts fills the grid from
' the previous year's recdtrn rows for those accounts. Import then walks the grid and copies each
' receipt with SaveMasterTran, then its detail lines with SaveDetailTran. A single open MySQL
' connection is shared by every step and switches database only while loading. Delete finds rows
' with negative voucher numbers dated before the company period start and removes each one with
' its details.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Public Class SCHL_FessTransfer
    ''' <summary>
    ''' Opened in the constructor and used by every query. Only LoadReceipts switches its current
    ''' database, and it switches it back in its Finally block.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    Private _Companyid As Integer
    Private _DATASAVE As GARRETRA.Common.DataSaver
    Private _Validator As GARRETRA.Validators.verify

    ''' <summary>
    ''' Column indexes into FLX, set in SetCtrls. recdid and menutype hold the source receipt id and
    ''' menu type, which Import reads back from hidden columns.
    ''' </summary>
    Public Structure fcols
        Public srno As Integer
        Public stname As Integer
        Public vhno As Integer
        Public dt As Integer
        Public amt As Integer

        Public recdid As Integer
        Public menutype As Integer
    End Structure
    Private _fcols As fcols

    ''' <summary>
    ''' If opening the connection fails, CloseMe disposes the form here, so xShow must check
    ''' IsDisposed before using it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        Try
            _Services = New RaldaDor.Services.Fetch(databasename)
            _COMN = New GARRETRA.Common.comfunc
            _DATASAVE = New GARRETRA.Common.DataSaver
            _CTRLBIND = New GARRETRA.Common.ControlBindings
            _Validator = New GARRETRA.Validators.verify
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Must be called after construction. It sizes the columns only after Show, because SetColWidth
    ''' depends on the grid's displayed width.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal Companyid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Import Pending Fees"
        Me.MdiParent = parant
        _Companyid = Companyid

        If SetCtrls() = True Then
            Me.Show()
            SetColWidth()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns False if the account list or grid setup throws, which makes xShow close the form
    ''' instead of showing it.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            ' Import stays disabled until LoadReceipts succeeds.
            _CTRLBIND.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.STANDARD, "")
            BTN_IMPORT.Enabled = False

            ' Index 2 is the date column and index 3 the voucher column, so the grid order differs
            ' from the field order in the structure.
            With _fcols
                .srno = 0
                .stname = 1
                .dt = 2
                .vhno = 3
                .amt = 4

                .recdid = 5
                .menutype = 6
            End With

            With FLX
                .AllowEditing = False
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

                ' Only the header row exists until LoadReceipts sets the row count.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = 7
                .Cols.Fixed = 1

                .Cols(_fcols.srno).Caption = "SR NO"
                .Cols(_fcols.stname).Caption = "STUDENT"
                .Cols(_fcols.vhno).Caption = "VOUCHER"
                .Cols(_fcols.dt).Caption = "DATE"
                .Cols(_fcols.amt).Caption = "AMOUNT"

                .Cols(_fcols.recdid).Caption = "ID"
                .Cols(_fcols.menutype).Caption = "MENUTYPE"

                .Cols(_fcols.srno).Width = 45
                .Cols(_fcols.vhno).Width = 90
                .Cols(_fcols.dt).Width = 80
                .Cols(_fcols.amt).Width = 110
                ' These hidden columns still hold the values Import needs for each row.
                .Cols(_fcols.menutype).Visible = False
                .Cols(_fcols.recdid).Visible = False
                .Cols(_fcols.amt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gives the student column whatever width the other visible columns leave. For example, with a
    ''' grid width of 600 and visible widths 45+80+90+110=325, the student column gets
    ''' 600-325-20=255. Hidden columns and the student column are left out of the sum.
    ''' </summary>
    Private Sub SetColWidth()
        Dim Total As Integer = 0

        Try
            With FLX

                For idx As Integer = 0 To .Cols.Count - 1
                    If .Cols(idx).Visible = True Then
                        If idx <> _fcols.stname Then
                            Total += .Cols(idx).Width
                        End If
                    End If
                Next
                ' The extra 20 keeps the last column clear of the grid edge.
                .Cols(_fcols.stname).Width = .Width - Total - 20

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reached from a failed constructor, from a failed xShow and from FormClosing. The Finally
    ''' block closes the connection even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _DATASAVE = Nothing
            _CTRLBIND = Nothing
            _Validator = Nothing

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

    Private Sub SCHL_StdPromo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' The shortcuts work only with no modifier key held: F9 closes, F8 imports and F5 loads. Ctrl
    ''' alone with D triggers delete.
    ''' </summary>
    Private Sub SCHL_StdPromo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Windows.Forms.Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
            If e.KeyCode = Windows.Forms.Keys.F8 Then
                BTN_IMPORT.PerformClick()
            End If
            If e.KeyCode = Windows.Forms.Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Windows.Forms.Keys.D Then
                BTN_DELETE.PerformClick()
            End If
        End If
    End Sub

    Private Sub SCHL_StdPromo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when at least one receipt was placed in the grid, and BTN_LOAD_Click uses
    ''' this result to enable Import.
    ''' </summary>
    Private Function LoadReceipts() As Boolean
        LoadReceipts = False

        Dim _qry As String = ""
        Dim dt As New DataTable

        Dim strAccounts As String = CMB_ACCOUNT.EditValue
        ' The previous-year name is resolved from the current database before any switch, and db
        ' keeps the name the Finally block restores.
        Dim preDb As String = _COMN.GetPreviousYearDatabase(_CONN.Database, _CONN)
        Dim db As String = _CONN.Database
        Dim idx As Integer = 0

        Try
            BTN_IMPORT.Enabled = False
            PBAR.Properties.Minimum = 0

            ' The account list is pasted into an IN (...) clause, so an empty selection is
            ' rejected here rather than sent as SQL.
            If strAccounts.Trim.Length > 0 Then
                Me.Cursor = Cursors.WaitCursor
                BTN_LOAD.Enabled = False
                Me.Refresh()

                ' Because the WHERE clause tests student.pr_std, receipts with no matching student
                ' get a NULL there and fail the test. The left join therefore drops them as well
                ' as students marked LEFT.
                _qry = "select student.st_name,recdtrn.voucherno as vhno,recdtrn.transdate as dt,recdtrn.amount as amt,recdtrn.trnasid as id,recdtrn.mnuType " & _
                       "from recdtrn left join student on (student.trnasid=recdtrn.actransid) " & _
                       "where (recdtrn.mnuactransid in (" & strAccounts & ")) " & _
                          "and (recdtrn.companyid=" & _Companyid & ") " & _
                          "and (student.pr_std<>'LEFT') " & _
                       "order by student.st_name,recdtrn.transdate,recdtrn.voucherno;"

                ' The table names in the query are unqualified, so they resolve against the
                ' previous year's database while it is selected.
                _CONN.ChangeDatabase(preDb)
                dt = _COMN.GetData(_qry, _CONN, False)

                If dt.Rows.Count > 0 Then
                    PBAR.Properties.Maximum = dt.Rows.Count

                    With FLX
                        ' One row is added for each receipt, plus the fixed header row, so data
                        ' rows start at index 1.
                        .Rows.Count = dt.Rows.Count + 1
                        .BeginUpdate()

                        For Each FR As DataRow In dt.Rows
                            idx += 1
                            ' For example, the seventh row shows "007". An amount of 1500 shows as
                            ' "1500.00", and dates display as dd/MM/yyyy.
                            .Item(idx, _fcols.srno) = idx.ToString("000")
                            .Item(idx, _fcols.stname) = FR("st_name")
                            .Item(idx, _fcols.vhno) = FR("vhno")
                            .Item(idx, _fcols.dt) = Date.Parse(FR("dt")).ToString("dd/MM/yyyy")
                            .Item(idx, _fcols.amt) = Val(FR("amt")).ToString("0.00")

                            .Item(idx, _fcols.recdid) = FR("id")
                            .Item(idx, _fcols.menutype) = FR("mnuType")

                            PBAR.PerformStep()
                            Application.DoEvents()
                        Next
                        .EndUpdate()
                    End With
                    LoadReceipts = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to import.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no account selected to import.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            LoadReceipts = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadReceipts]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            ' Switches the connection back to the current year even after an error. Every later
            ' query relies on that, because their unqualified inserts and selects must hit the
            ' current database.
            _CONN.ChangeDatabase(db)

            PBAR.EditValue = 0
            dt.Dispose()
            BTN_LOAD.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        BTN_IMPORT.Enabled = LoadReceipts()
    End Sub

    ''' <summary>
    ''' Processes grid rows in order and stops at the first failure. Each insert commits on its own,
    ''' so rows copied before the failure stay in the current database. The result is True only if
    ''' at least one row with a positive id had its details saved.
    ''' </summary>
    Private Function Import() As Boolean
        Import = False

        Dim newid As Integer = 0
        Dim pId As Integer = 0
        Dim menutype As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            PBAR.Properties.Minimum = 0
            BTN_IMPORT.Enabled = False
            BTN_LOAD.Enabled = False
            BTN_DELETE.Enabled = False
            Me.Refresh()

            With FLX
                ' Row 0 is the header, so data rows are read from 1.
                For idx As Integer = 1 To .Rows.Count - 1

                    pId = .Item(idx, _fcols.recdid)
                    menutype = .Item(idx, _fcols.menutype)

                    ' A zero id means the master copy failed and ends the whole import.
                    newid = SaveMasterTran(pId, menutype)
                    If newid = 0 Then
                        Import = False
                        Exit Function
                    End If

                    ' Details are copied only for a positive source id. They are looked up by the
                    ' old id and written under the new one.
                    If pId > 0 Then
                        If SaveDetailTran(newid, pId) = True Then
                            Import = True
                        Else
                            Import = False
                            Exit Function
                        End If
                    End If

                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
            End With

        Catch ex As Exception
            Import = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[Import]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0

            BTN_IMPORT.Enabled = False
            BTN_LOAD.Enabled = True
            BTN_DELETE.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default

        End Try
    End Function

    ''' <summary>
    ''' Returns the new trnasid, or 0 on any failure. The source row is read from the previous-year
    ''' database by a qualified name, and the insert is unqualified, so it lands in the connection's
    ''' current database.
    ''' </summary>
    Private Function SaveMasterTran(ByVal pid As Integer, ByVal menutype As Integer) As Long
        SaveMasterTran = 0
        Dim insrow As Integer = 0
        Dim _qry As String = ""
        Dim dt As New DataTable

        Dim preDb As String = _COMN.GetPreviousYearDatabase(_CONN.Database, _CONN)
        Dim _fields As String = ""
        Dim _values As String = ""
        Dim Schema As New DataTable
        Try
            ' The schema comes from the current database's recdtrn and is passed with each value
            ' to GetValueToSave.
            Schema = _Services.GetSchema("recdtrn", _CONN.Database, _CONN).Tables(0)

            ' If no source row exists, _values stays empty and Mid gets a negative length below,
            ' which throws. The catch then returns 0.
            _qry = "select * from " & preDb & ".recdtrn where (trnasid=" & pid & ");"
            dt = _COMN.GetData(_qry, _CONN, False)

            ' The value from GetMaxNo becomes both the inserted trnasid and this function's return
            ' value.
            SaveMasterTran = _COMN.GetMaxNo("recdtrn", "trnasid", _CONN, "")

            _fields = "insert into recdtrn ("
            For Each MyRow As DataRow In dt.Rows
                For Each MyCol As DataColumn In dt.Columns
                    _fields = _fields & MyCol.ColumnName.ToLower & ","

                    Select Case MyCol.ColumnName.ToUpper
                        Case "TRNASID"
                            _values = _values & SaveMasterTran & ","
                        Case "VOUCHERNO"
                            ' A positive voucher is stored negated, so 125 becomes -125, while 0
                            ' or negative numbers are kept. Delete later selects rows by voucherno
                            ' < 0.
                            If Val(MyRow(MyCol.ColumnName)) > 0 Then     'Reversing vouchers
                                _values = _values & Val(MyRow(MyCol.ColumnName)) * -1 & ","
                            Else
                                _values = _values & Val(MyRow(MyCol.ColumnName)) & ","
                            End If
                        ' Records the previous-year trnasid on the copied row.
                        Case "OLD_TRN_ID"
                            _values = _values & _DATASAVE.GetValueToSave(MyCol.ColumnName, pid, Schema) & ","

                        Case Else
                            _values = _values & _DATASAVE.GetValueToSave(MyCol.ColumnName, MyRow(MyCol.ColumnName), Schema) & ","

                    End Select
                Next
            Next
            ' Drops the trailing comma from each list.
            _fields = Mid(_fields, 1, _fields.Length - 1) & ") values "
            _values = Mid(_values, 1, _values.Length - 1)

            ' The commit follows in the same statement batch, so each receipt is committed on its
            ' own.
            _qry = _fields & vbCr & "(" & _values & "); commit; "
            If _COMN.ExecuteQry(_qry, _CONN) = False Then
                SaveMasterTran = 0
            End If

        Catch ex As Exception
            SaveMasterTran = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveMasterTran]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            Schema.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Copies every detail line whose slipid is the old receipt id, inserting each one with slipid
    ''' set to newid. It stops at the first failed insert.
    ''' </summary>
    Private Function SaveDetailTran(ByVal newid As Integer, ByVal pid As Integer) As Boolean
        SaveDetailTran = False
        Dim _qry As String = ""
        Dim dt As New DataTable

        Dim preDb As String = _COMN.GetPreviousYearDatabase(_CONN.Database, _CONN)
        Dim _fields As String = ""
        Dim _values As String = ""
        Dim Schema As New DataTable
        Dim insrow As Integer = 0
        Dim id As String = ""
        Try
            Schema = _Services.GetSchema("recdtrn_trans", _CONN.Database, _CONN).Tables(0)
            ' The ORDER BY keeps insrow numbering in the same order as the source trnasid values.
            _qry = "select * from " & preDb & ".recdtrn_trans where (slipid=" & pid & ") order by trnasid;"
            dt = _COMN.GetData(_qry, _CONN, False)

            If dt.Rows.Count > 0 Then
                For Each MyRow As DataRow In dt.Rows
                    insrow += 1
                    _fields = "" : _values = ""
                    _fields = "insert into recdtrn_trans ("

                    For Each MyCol As DataColumn In dt.Columns
                        _fields = _fields & MyCol.ColumnName.ToLower & ","

                        Select Case MyCol.ColumnName.ToUpper
                            Case "TRNASID"
                                ' Builds a 12-digit zero-padded receipt id, a dot and a 3-digit
                                ' line number. For newid 57 and the second line, that gives
                                ' "000000000057.002".
                                id = Format(newid, Replace(Space(12), " ", "0")) & "." & Format(insrow, Replace(Space(3), " ", "0"))
                                _values = _values & _DATASAVE.GetValueToSave(MyCol.ColumnName, id, Schema) & ","

                            Case "SLIPID"
                                ' Links each detail line to the new master row, not the old one.
                                _values = _values & newid & ","
                            Case Else
                                _values = _values & _DATASAVE.GetValueToSave(MyCol.ColumnName, MyRow(MyCol.ColumnName), Schema) & ","

                        End Select
                    Next
                    _fields = Mid(_fields, 1, _fields.Length - 1) & ") values "
                    _values = Mid(_values, 1, _values.Length - 1)

                    _qry = _fields & vbCr & "(" & _values & "); commit; "
                    SaveDetailTran = _COMN.ExecuteQry(_qry, _CONN)
                    If SaveDetailTran = False Then
                        Exit For
                    End If
                Next
            Else
                ' A receipt with no detail lines still counts as a success.
                SaveDetailTran = True

            End If
        Catch ex As Exception
            SaveDetailTran = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveDetailTran]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            Schema.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The form closes only when Import reports success. On failure it stays open, Import is
    ''' disabled, and Load must be run again.
    ''' </summary>
    Private Sub BTN_IMPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_IMPORT.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Import() = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Import completed.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub BTN_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DELETE.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Delete() = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Data have been deleted successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each receipt and its detail lines are deleted and committed together in one ExecuteQry call.
    ''' On the first failure it returns False, and receipts already deleted stay deleted.
    ''' </summary>
    Private Function Delete() As Boolean
        Delete = False
        Dim dt As New DataTable
        Dim _qry As String = ""
        ' The date is formatted as yyyy/MM/dd and compared against transdate as a string literal
        ' in the query.
        Dim companyStart As String = _Validator.GetCompanyPediodStart(_Companyid, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim recdId As Integer = 0
        Dim ttlDeleted As Integer = 0
        Dim ttlRows As Integer = 0
        Dim menutype As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_DELETE.Enabled = False
            BTN_IMPORT.Enabled = False
            Me.Refresh()

            ' Runs against the current database, matching rows whose voucher numbers were negated
            ' as in SaveMasterTran.
            _qry = "select * from recdtrn where (voucherno<0) and (transdate<'" & companyStart & "') and (companyid=" & _Companyid & ");"
            dt = _COMN.GetData(_qry, _CONN, False)
            PBAR.Properties.Maximum = dt.Rows.Count

            For Each Myrow As DataRow In dt.Rows
                recdId = Myrow("TrnasID")
                menutype = Myrow("mnuType")
                ' The master row and its details are removed by the same id in one batch, each
                ' followed by a commit.
                _qry = "delete from recdtrn where (trnasid=" & recdId & "); commit;" & _
                       "delete from recdtrn_trans where (slipid=" & recdId & "); commit;"
                ttlDeleted += 1
                ' A failed delete exits before Delete is set to True, so BTN_DELETE_Click shows no
                ' success message.
                If _COMN.ExecuteQry(_qry, _CONN) = False Then
                    Exit Function
                Else
                    PBAR.PerformStep()
                    Application.DoEvents()
                End If
            Next
            Delete = True

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            BTN_DELETE.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
