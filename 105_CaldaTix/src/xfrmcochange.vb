' Shows every row of the companymaster table in an editable grid and writes each cell edit
' straight back to the database. The constructor opens one MySQL connection that GetCompanyData
' and UpdateData share for the form's life, and CloseMe closes it when the form closes. XShow must
' be called to attach the form to its MDI parent and fill the grid. Edits arrive in
' GridView1_CellValueChanged, which for the visible column first asks GetVisibleState whether
' another company stays visible, then passes the change to UpdateData, which builds an UPDATE
' keyed by TrnasID.
Option Compare Text
Option Explicit On
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class xfrmcochange
    ''' <summary>
    ''' Supplies the connection string, the connected database name and ExecuteQuery, which runs
    ''' every UPDATE; disposed in CloseMe.
    ''' </summary>
    Private  _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection, opened in the constructor and reused by every load and update until CloseMe
    ''' closes it.
    ''' </summary>
    Private  _CONN As MySqlConnection

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString())
        ' Opened here rather than per query, so the form holds the connection open for as long as
        ' it exists.
        _CONN.Open()
    End Sub

    Public Overloads Sub XShow(ByVal parant As System.Windows.Forms.Form)
        Me.MdiParent = parant
        Me.Text = "Change Company Data"
        lbl_msg.Text = ""
        ' Loads the grid before Show, so the form appears already filled.
        GetCompanyData()
        Me.Show()
    End Sub

    Private Sub GetCompanyData()
        Dim _t As New DataTable
        Dim _query As String = "select * from companymaster;"
        Try
            lbl_msg.Text = "Loading Data..."
            lbl_msg.Refresh()
            Me.Cursor = Cursors.WaitCursor
            Using _da As New MySqlDataAdapter(_query, _CONN)
                _da.Fill(_t)
            End Using

            With grcCtrl
                ' Clearing DataSource first makes the grid rebuild its columns from the new table
                ' on refresh, and BeginUpdate/EndUpdate batch the repaint.
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = _t
                .EndUpdate()
            End With

            GridView1.OptionsView.ColumnAutoWidth = False
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowAutoFilterRow = True
            ' Widths are fitted once per load, after the data is bound.
            GridView1.BestFitColumns()


            ' The grid builds its columns from the DataTable, so they are looked up by the table's
            ' column names. A column not listed below keeps its default caption and stays visible.
            For Each col As DataColumn In _t.Columns
                'CoOthers(Add3)
                Select Case col.ColumnName
                    ' Option Compare Text makes these Select Case matches ignore case.
                    Case "MasterCoID", "ShowAsMasterCo", "CoType", "CoCityCode", "CoState", "CoNatureBuss", "CoAYear", "UserID", "CreatedOn", "closed"
                        GridView1.Columns(col.ColumnName).Visible = False
                    Case "TrnasID"
                        GridView1.Columns(col.ColumnName).Caption = "COCD"
                    Case "CoName"
                        GridView1.Columns(col.ColumnName).Caption = "COMPANY NAME"
                    Case "CoShtName"
                        GridView1.Columns(col.ColumnName).Caption = "SHORT"
                    Case "CoShopNo"
                        GridView1.Columns(col.ColumnName).Caption = "ADD1"
                    Case "CoStreetRd"
                        GridView1.Columns(col.ColumnName).Caption = "ADD2"
                    Case "CoOthers"
                        GridView1.Columns(col.ColumnName).Caption = "ADD3"
                    Case "CoPhone"
                        GridView1.Columns(col.ColumnName).Caption = "PHONE"
                    Case "CoPAN"
                        GridView1.Columns(col.ColumnName).Caption = "PAN"
                    Case "CoTAN"
                        GridView1.Columns(col.ColumnName).Caption = "TAN"
                    Case "CoStateTIN"
                        GridView1.Columns(col.ColumnName).Caption = "STATE TIN"
                    Case "CoCentralTIN"
                        GridView1.Columns(col.ColumnName).Caption = "CENTRAL TIN"
                    Case "CoExciseNo"
                        GridView1.Columns(col.ColumnName).Caption = "EXCISE NO."
                    Case "CoPerson"
                        GridView1.Columns(col.ColumnName).Caption = "PERSON"
                    Case "CoMobile"
                        GridView1.Columns(col.ColumnName).Caption = "MOBILE"
                    Case "CoEmail"
                        GridView1.Columns(col.ColumnName).Caption = "E-MAIL"
                    Case "CoFactAdd"
                        GridView1.Columns(col.ColumnName).Caption = "FACTORY ADDRESS"
                    Case "destination"
                        GridView1.Columns(col.ColumnName).Caption = "DESTINATION"
                    Case "decimals"
                        GridView1.Columns(col.ColumnName).Caption = "DECIMAL"
                    Case "accode"
                        GridView1.Columns(col.ColumnName).Caption = "CODE"
                    Case "fromdt"
                        GridView1.Columns(col.ColumnName).Caption = "FROM DATE"
                    Case "todate"
                        GridView1.Columns(col.ColumnName).Caption = "TO DATE"
                    Case "visible"
                        GridView1.Columns(col.ColumnName).Caption = "SHOW"
                End Select

            Next

        Catch ex As Exception
            ' On a failed load the message carries the method name, and the grid keeps whatever
            ' was bound before.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetCompanyData]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on success and failure, so the label and cursor never stay in the loading
            ' state.
            lbl_msg.Text = ""
            lbl_msg.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CloseMe()
        Try
            ' The Finally block closes the connection last, and the empty Catch means an error
            ' while disposing does not stop it.
            _Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                ' State 0 is ConnectionState.Closed, so Close is only called on a connection that
                ' is not already closed.
                If _CONN.State = 0 Then
                Else
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub xfrmcochange_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xfrmcochange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified F9 and F5 act. They go through the buttons' click handlers, so keyboard
        ' and mouse share one path.
        If e.Alt = False And e.Control = False And e.Shift = False Then
            '--- Close
            If e.KeyCode = Keys.F9 Then btnClose.PerformClick()
            If e.KeyCode = Keys.F5 Then btnRefresh.PerformClick()

        End If

    End Sub

    Private Sub xfrmcochange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If GridView1.FocusedRowHandle > 0 Then
            MessageBox.Show(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn.FieldName).ToString)
        End If
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        '/// NEW CODE
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' CoName cannot be edited, and neither can TrnasID, which UpdateData uses as the key in
        ' its WHERE clause.
        If view.FocusedColumn.FieldName.ToUpper = "CONAME" Then e.Cancel = True
        If view.FocusedColumn.FieldName.ToUpper = "TRNASID" Then e.Cancel = True
        'End New Code
    End Sub

    Private Sub GridView1_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        ' Typing in the auto-filter row also raises this event. Its special handle is not a
        ' company row, so it must not reach UpdateData.
        If e.RowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then Exit Sub
        If e.Column.FieldName.ToUpper = "VISIBLE" Then
            ' Checking a box is always saved, and unchecking is saved only if another row is still
            ' visible. Example: row 0 visible and row 1 hidden; unchecking row 0 gives a False
            ' value, GetVisibleState(0) finds no other visible row, and the change is rejected.
            If (Not IsDBNull(e.Value) AndAlso CBool(e.Value)) OrElse GetVisibleState(e.RowHandle) Then
                UpdateData(e.Column.FieldName, e.Value, e.RowHandle, e.Column.ColumnType.Name, e.Column)
            Else
                ' On a rejected uncheck the underlying DataRow is set back to True and nothing is
                ' written to the database.
                GridView1.GetDataRow(e.RowHandle).Item(e.Column.FieldName) = True
                DevExpress.XtraEditors.XtraMessageBox.Show("At least 1 (one) company must be visible.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            UpdateData(e.Column.FieldName, e.Value, e.RowHandle, e.Column.ColumnType.Name, e.Column)
        End If
    End Sub

    Private Function GetVisibleState(pRowHandle As Integer) As Boolean
        Dim _visible As Boolean = False
        Try
            ' Scans the rows of the focused view, skipping the edited handle, and stops at the
            ' first other row whose visible cell is true. A null cell makes CBool throw; the
            ' message is shown and False is returned, because a match would already have ended the
            ' loop.
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(grcCtrl.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)
            With view
                For zz As Integer = 0 To .RowCount - 1
                    If pRowHandle <> zz Then
                        If CBool(.GetRowCellValue(zz, "visible")) = True Then
                            _visible = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetVisibleState]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _visible
    End Function

    Private Sub UpdateData(ByVal fldName As String, ByVal pValue As Object, ByVal pRowIndex As Integer, pColDataType As String, ByVal pColumn As DevExpress.XtraGrid.Columns.GridColumn)
        Dim _str As String = ""
        Dim _coid As Integer = 0
        Try
            lbl_msg.Text = "Updating Data..."
            lbl_msg.Refresh()
            Cursor = Cursors.WaitCursor
            With GridView1
                ' Read from the edited row's TrnasID cell, it keys both UPDATE statements below.
                _coid = CInt(.GetRowCellValue(pRowIndex, "TrnasID"))
                ' The first three letters of the column's .NET type name choose the SQL literal
                ' style. For example, Int32 and Int64 give INT, DateTime gives DAT, Boolean gives
                ' BOO, and String falls to Case Else.
                Select Case Mid(pColDataType.ToUpper.Trim, 1, 3)
                    Case "DOU", "INT", "DEC"
                        ' Numbers are written unquoted, and a null or blank value becomes NULL.
                        ' Example: setting decimals to 2 on TrnasID 5 gives update companymaster
                        ' set decimals=2 WHERE TrnasID=5;
                        _str = "update companymaster set " & fldName & "=" & If(pValue Is Nothing OrElse IsDBNull(pValue) OrElse pValue.ToString.Trim = "", "NULL", pValue.ToString) & " WHERE TrnasID=" & _coid & ";"
                    Case "DAT"
                        _str = "update companymaster set " & fldName & "='" & CDate(pValue.ToString).ToString("yyyy/MM/dd") & "' WHERE TrnasID=" & _coid & ";"
                    Case "BOO"
                        ' Boolean.ToString yields True or False, which MySQL reads as its TRUE and
                        ' FALSE keywords.
                        _str = "update companymaster set " & fldName & "=" & pValue.ToString & " WHERE TrnasID=" & _coid & ";"
                    Case Else
                        ' Every other type is quoted after MySqlHelper.EscapeString escapes its
                        ' quotes and backslashes.
                        _str = "update companymaster set " & fldName & "='" & MySqlHelper.EscapeString(pValue.ToString) & "' WHERE TrnasID=" & _coid & ";"
                End Select
                If _str.Trim.Length > 0 Then
                    If _Services.ExecuteQuery(_str, True, _CONN) = True Then
                        If fldName.ToString.ToUpper = "VISIBLE" Then
                            ' A visibility change is mirrored into the
                            ' defaultsas.existedcompanyinfo row for this company and the currently
                            ' connected database, stored as '1' or '0'. It runs only after the
                            ' companymaster update succeeds.
                            _str = "update defaultsas.existedcompanyinfo set visible='" & IIf(pValue = True, "1", "0") & "' " & _
                                    "where (CoID=" & _coid.ToString & ") AND (DatabaseNme='" & _Services.GetConnectedDatabaseName & "');"

                            If _Services.ExecuteQuery(_str, True, _CONN) = True Then
                                ' These status texts stay on screen because the Finally block
                                ' resets only the cursor.
                                lbl_msg.Text = "Item saved and also changed visibility of default lister."
                                lbl_msg.Refresh()
                            Else
                                lbl_msg.Text = "Error on save in default company lister."
                                lbl_msg.Refresh()
                            End If
                        Else
                            lbl_msg.Text = "Item saved."
                            lbl_msg.Refresh()
                        End If
                    Else
                        lbl_msg.Text = "Error"
                        lbl_msg.Refresh()
                    End If
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateData]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Only the cursor is reset, so the outcome message set above remains visible.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Reloads the whole table from the database and reapplies the column captions, visibility
        ' and widths.
        GetCompanyData()
    End Sub

End Class
