' An MDI child form that loads every row of the itemmaster table into an editable grid and writes
' each edited cell straight back to the database. The constructor opens one MySQL connection,
' built from the Fetch service's connection string. GetMasterData and UpdateData both reuse that
' connection, and CloseMe closes it when the form closes. Callers must use XShow, which attaches
' the MDI parent, loads the data and shows the form. Cell edits flow from CellValueChanged into
' UpdateData, which builds one UPDATE per cell keyed by the row's TrnasID.
Option Compare Text
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel

Public Class xfrmitemchange
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection

    Public Sub New(ByVal databasename As String)

        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' The connection stays open for the form's whole lifetime, and every query below runs on
        ' it.
        _CONN.Open()
    End Sub

    Public Sub XShow(ByVal parant As Form)
        Me.MdiParent = parant
        Me.Text = "Change Item/Quality Master Data"
        lbl_msg.Text = ""

        GetMasterData()
        Me.Show()
    End Sub

    Private Sub GetMasterData()
        Dim _dtbl_Itm_Qualities As New DataTable
        Dim strSQL As String = "select * from itemmaster order by itemname;"
        Try
            lbl_msg.Text = "Loading Data..." : lbl_msg.Refresh() : Me.Cursor = Cursors.WaitCursor

            Using _Dadp As New MySqlDataAdapter(strSQL, _CONN)
                _Dadp.Fill(_dtbl_Itm_Qualities)
            End Using

            With grcCtrl
                ' Clearing the source first makes the grid rebuild its columns from the newly
                ' filled table on each refresh.
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = _dtbl_Itm_Qualities
                .EndUpdate()
            End With

            ' With auto width off, BestFitColumns sizes each column to its content instead of
            ' squeezing all of them into the grid's width.
            GridView1.OptionsView.ColumnAutoWidth = False
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowAutoFilterRow = True
            GridView1.BestFitColumns()

            ' set the headers
            For Each _dc As DataColumn In _dtbl_Itm_Qualities.Columns
                ' Option Compare Text makes these Select Case matches case-insensitive, so
                ' "TrnasID" matches the column whatever case the database returns.
                Select Case _dc.ColumnName
                    Case "COMPANYID", "ADDLESS_ID", "ADDLESS_AC_ID", "ADDLESS_DESC", "KIND", "CAL_BILL_AMT", "POST", "ENABLE_VAT"
                        GridView1.Columns(_dc.ColumnName).Visible = False
                    Case "TrnasID"
                        GridView1.Columns(_dc.ColumnName).Caption = "ID"
                    Case "ITEMRATE"
                        GridView1.Columns(_dc.ColumnName).Caption = "PURCH. RATE"
                    Case "ITEMSALERATE"
                        GridView1.Columns(_dc.ColumnName).Caption = "SALE RATE"

                End Select
            Next

        Catch ex As Exception
            ' The Finally block still clears the label and restores the cursor after this warning.
            XtraMessageBox.Show("[GetMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            lbl_msg.Text = "" : lbl_msg.Refresh() : Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            ' Disposal errors are swallowed, and the connection is closed in Finally so it closes
            ' even if disposal throws.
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
    Private Sub xfrmcochange_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call CloseMe()
    End Sub
    Private Sub xfrmcochange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Only unmodified F9 and F5 act; with Alt, Ctrl or Shift held, nothing happens.
        If e.Alt = False And e.Control = False And e.Shift = False Then
            If e.KeyCode = Keys.F9 Then btnClose.PerformClick()
            If e.KeyCode = Keys.F5 Then btnRefresh.PerformClick()
        Else
        End If
    End Sub
    Private Sub xfrmcochange_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call Me.Close()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        If GridView1.FocusedRowHandle > 0 Then
            MessageBox.Show(GridView1.GetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn.FieldName).ToString)
        End If

    End Sub
    Private Sub GridView1_ShowingEditor(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridView1.ShowingEditor
        Dim GridView As GridView = CType(sender, GridView)

        ' The ID column is kept read-only because UpdateData uses its value in the WHERE clause.
        If GridView.FocusedColumn.FieldName.ToUpper = "TRNASID" Then
            e.Cancel = True
        End If

    End Sub

    Private Sub GridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        ' Typing in the auto filter row also raises this event, so it is skipped to keep filter
        ' text out of the table.
        If e.RowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then Exit Sub
        UpdateData(e.Column.FieldName, e.Value, e.RowHandle, e.Column.ColumnType.Name, e.Column)
    End Sub
    Private Sub UpdateData(ByVal fldName As String, ByVal pValue As Object, ByVal pRowIndex As Integer, ByVal pColDataType As String, ByVal pColumn As DevExpress.XtraGrid.Columns.GridColumn)
        Dim iCount As Integer, cmdText As String = "", updateid As Integer = 0
        Try
            lbl_msg.Text = "Updating Data..." : lbl_msg.Refresh() : Me.Cursor = Cursors.WaitCursor
            With GridView1
                ' The cell must hold a boxed Integer, or DirectCast throws and the Catch block
                ' shows the message.
                updateid = DirectCast(.GetRowCellValue(pRowIndex, "TRNASID"), Integer)
                ' The first three letters of the column's .NET type name pick the SQL literal
                ' format. For example, "Double" becomes "DOU", "Int32" or "Int64" becomes "INT",
                ' "DateTime" becomes "DAT" and "Boolean" becomes "BOO". Any other type, such as
                ' "String" ("STR"), falls to quoted, escaped text.
                Dim sDataType As String = Mid(pColDataType.ToUpper.Trim, 1, 3)
                Select Case sDataType
                    Case "DOU", "INT", "DEC"
                        ' An empty numeric cell becomes NULL. For example, a Double 12.5 in
                        ' ITEMRATE for ID 7 gives "update itemmaster set ITEMRATE=12.5 WHERE
                        ' TrnasID=7;".
                        cmdText = "update itemmaster set " & fldName & "=" & If(pValue Is Nothing OrElse IsDBNull(pValue), "NULL", pValue.ToString) & " WHERE TrnasID=" & updateid & ";"
                    Case "DAT"
                        ' The date is re-parsed and written quoted as yyyy/MM/dd, so 5 March 2020
                        ' becomes '2020/03/05'.
                        cmdText = "update itemmaster set " & fldName & "='" & Date.Parse(pValue.ToString).ToString("yyyy/MM/dd") & "' WHERE TrnasID=" & updateid & ";"
                    Case "BOO"
                        ' Boolean.ToString gives True or False, which MySQL accepts as boolean
                        ' keywords.
                        cmdText = "update itemmaster set " & fldName & "=" & pValue.ToString & " WHERE TrnasID=" & updateid & ";"
                    Case Else
                        cmdText = "update itemmaster set " & fldName & "='" & MySqlHelper.EscapeString(pValue.ToString) & "' WHERE TrnasID=" & updateid & ";"
                End Select

                If cmdText.Trim.Length > 0 Then
                    ' Unlike GetMasterData, the Finally block here leaves the label alone, so
                    ' "Item saved." or "Error" stays visible after the update.
                    If _Services.ExecuteQuery(cmdText, True, _CONN) = True Then
                        lbl_msg.Text = "Item saved." : lbl_msg.Refresh()
                    Else
                        lbl_msg.Text = "Error" : lbl_msg.Refresh()
                    End If
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Refreshing reloads the whole table, which also picks up changes saved by other sessions.
        GetMasterData()
    End Sub
End Class
