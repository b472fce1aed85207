' Runs a two-step wizard that moves pad designs between this database and a pair of files on the
' database server, each design being a row in inputdesign_master plus its rows in
' inputdesign_child. The public flag lImpExp picks the mode before the form loads: True imports,
' False exports. Step one takes a file path for import, or a selection for export. Next swaps the
' panels, and in import mode it first rebuilds empty temp copies of both tables and bulk-loads the
' files into them. Rows are moved between the dgvEport (available) and dgvImport (chosen) grids.
' Finish either copies the chosen designs from the temp tables with fresh ids or writes them out
' with SELECT INTO OUTFILE.
Imports MySql.Data.MySqlClient
Public Class frmMenuImport
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Services and mysqlConn are both built from databasename. The connection is opened here
        ' and kept open while the form lives, so the adapters and commands below use it without
        ' opening it again.
        Services = New RaldaDor.Services.Fetch(databasename)
        mysqlConn = New MySqlConnection(Services.GetConnectionString)
        mysqlConn.Open()
    End Sub
    Private Services As RaldaDor.Services.Fetch
    Dim mysqlConn As MySqlConnection
    ''' <summary>
    ''' Callers set this before the form is shown, because the Load handler reads it to choose the
    ''' layout. True, the default, means import; False means export.
    ''' </summary>
    Public lImpExp As Boolean = True

    ''' <summary>
    ''' Disposes Services and the form, and swallows any error from that. The Finally block still
    ''' closes the shared connection if it is open.
    ''' </summary>
    Private Sub frmImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If mysqlConn.State <> ConnectionState.Closed Then
                mysqlConn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Both grids get the same two columns, a hidden Trnasid key and a visible PadName, because the
    ''' move handlers and Finish address cells by these names. Export mode fills the available list
    ''' at once. Import mode must wait until a path is given and Next is pressed.
    ''' </summary>
    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnPrev.Enabled = False
        If (lImpExp = True) Then
            gpbExportImport.Visible = False
            Me.Text = "Import"
        Else
            lblPath.Visible = False
            txtPath.Visible = False
            btnBrowse.Visible = False
            Me.Text = "Export"
        End If
        dgvEport.Rows.Clear()
        dgvEport.Columns.Add("Trnasid", "Trnasid")
        dgvEport.Columns.Add("PadName", "PadName")
        dgvEport.Columns(1).Width = 200
        dgvEport.Columns(0).Visible = False
        dgvImport.Rows.Clear()
        dgvImport.Columns.Add("Trnasid", "Trnasid")
        dgvImport.Columns.Add("PadName", "PadName")
        dgvImport.Columns(0).Visible = False
        dgvImport.Columns(1).Width = 200
        If (lImpExp = False) Then
            LoadDvg()
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Drives both steps, using the button's own caption (&amp;Next or &amp;Finish) as the step
    ''' marker; btnPrev_Click resets it. bTemp makes import require a non-empty path before anything
    ''' else. bTemp1 records whether the finishing work got through, and only then is the success
    ''' message shown and the form closed.
    ''' </summary>
    Private Sub btnNextFinish_Click(sender As Object, e As EventArgs) Handles btnNextFinish.Click
        Dim bTemp = True
        Dim bTemp1 = True
        Dim dt As New DataTable
        If lImpExp = True Then
            If Me.txtPath.Text <> "" Then
                bTemp = True
            Else
                bTemp = False
            End If
        End If
        If bTemp = True Then
            If Me.btnNextFinish.Text = "&Next" Then
                If lImpExp = True Then

                    ' Order matters here: LoadData recreates the empty temp tables that LoadDvg
                    ' then fills from the chosen file.
                    LoadData()
                    LoadDvg()
                End If
                Me.btnNextFinish.Text = "&Finish"
                If lImpExp = True Then
                    lblPath.Visible = False
                    txtPath.Visible = False
                    btnBrowse.Visible = False
                    gpbExportImport.Visible = True
                Else
                    lblPath.Visible = True
                    txtPath.Visible = True
                    btnBrowse.Visible = True
                    gpbExportImport.Visible = False
                End If
                btnPrev.Enabled = True
            Else
                If dgvImport.RowCount > 0 Then
                    If lImpExp = True Then
                        Dim sType As String = ""
                        For i As Integer = 0 To dgvImport.RowCount - 1
                            If dgvImport("Trnasid", i).Value IsNot Nothing Then
                                Dim queryString As String = ""
                                ' Column names come from the temp table, which was created as a
                                ' copy of inputdesign_master, so the insert list and the select
                                ' list line up column for column.
                                queryString = " SELECT `COLUMN_NAME` FROM `INFORMATION_SCHEMA`.`COLUMNS` WHERE  `TABLE_NAME`='temp_inputdesign_master' AND `TABLE_SCHEMA`=DATABASE() "

                                dt.Clear()
                                Using idaTemp = New MySqlDataAdapter(queryString, mysqlConn)
                                    idaTemp.Fill(dt)
                                End Using
                                Dim Pk As String = ""
                                Dim PKVal As String = ""
                                queryString = "insert into inputdesign_master ( "
                                For ilp As Integer = 0 To dt.Rows.Count - 1
                                    ' The key column is replaced by a literal new id from
                                    ' GetMaxNo. That id is kept in PKVal, trailing comma included,
                                    ' for reuse as the children's MasterTransID. With columns
                                    ' trnasid, PadName, X and a GetMaxNo result of 57, the
                                    ' statement becomes insert into inputdesign_master (
                                    ' trnasid,PadName,X) select 57,PadName,X from
                                    ' temp_inputdesign_master where trnasid in ('12').
                                    If dt.Rows(ilp).Item(0) = "trnasid" Then
                                        queryString += dt.Rows(ilp).Item(0) & ","
                                        PKVal = CStr(Services.GetMaxNo("inputdesign_master", "trnasid", "", Nothing)) & ","
                                        Pk += PKVal
                                    Else
                                        queryString += dt.Rows(ilp).Item(0) & ","
                                        Pk += dt.Rows(ilp).Item(0) & ","
                                    End If
                                Next

                                ' Drops the trailing comma that each column appended to both
                                ' lists.
                                queryString = queryString.Substring(0, queryString.Length - 1)
                                Pk = Pk.Substring(0, Pk.Length - 1)
                                queryString += ") select " & Pk & " from temp_inputdesign_master "
                                queryString += "where trnasid in ('" & MySqlHelper.EscapeString(dgvImport("Trnasid", i).Value.ToString) & "')"
                                Services.ExecuteQuery(queryString, True, Nothing)

                                ' dt.Clear removes only rows, so the same table is reused here for
                                ' the child column list.
                                queryString = " SELECT `COLUMN_NAME` FROM `INFORMATION_SCHEMA`.`COLUMNS` WHERE  `TABLE_NAME`='temp_inputdesign_child' AND `TABLE_SCHEMA`=DATABASE() "
                                dt.Clear()
                                Using idaTemp = New MySqlDataAdapter(queryString, mysqlConn)
                                    idaTemp.Fill(dt)
                                End Using
                                Pk = ""
                                queryString = "insert into inputdesign_child ( "
                                For ilp As Integer = 0 To dt.Rows.Count - 1
                                    ' GetMaxNo minus one, plus row_number, yields consecutive ids.
                                    ' With a result of 200 and three child rows, the rows get 200,
                                    ' 201 and 202, numbered in order of their old trnasid.
                                    If dt.Rows(ilp).Item(0) = "trnasid" Then
                                        queryString += dt.Rows(ilp).Item(0) & ","
                                        ' Each child row gets the next free id in turn.
                                        Pk = Pk & CStr(Services.GetMaxNo("inputdesign_child", "trnasid", "", Nothing) - 1) & "+row_number() over (order by trnasid),"
                                    ElseIf dt.Rows(ilp).Item(0) = "MasterTransID" Then
                                        ' Children are relinked to the master's new id, taken from
                                        ' PKVal, in place of the old master id loaded from the
                                        ' file.
                                        queryString += dt.Rows(ilp).Item(0) & ","
                                        Pk += PKVal
                                    Else

                                        queryString += dt.Rows(ilp).Item(0) & ","
                                        Pk += dt.Rows(ilp).Item(0) & ","
                                    End If
                                Next

                                queryString = queryString.Substring(0, queryString.Length - 1)
                                Pk = Pk.Substring(0, Pk.Length - 1)
                                queryString += ") select " & Pk & " from temp_inputdesign_child "
                                ' Children are picked by the old master id still held in the grid,
                                ' since that is the id the temp rows carry.
                                queryString += "where MasterTransID in ('" & MySqlHelper.EscapeString(dgvImport("Trnasid", i).Value.ToString) & "')"
                                Services.ExecuteQuery(queryString, True, Nothing)
                            End If
                        Next
                    Else
                        If Me.txtPath.Text <> "" Then
                            Dim sFromString = ""
                            Dim nCnt As Integer
                            ' Builds a quoted, escaped, comma-separated id list. A comma is added
                            ' only when the next row has a value, so the blank trailing row leaves
                            ' no dangling comma. Rows with ids 3 and 7 give '3','7'.
                            For nCnt = 0 To dgvImport.RowCount - 1
                                If dgvImport("Trnasid", nCnt).Value IsNot Nothing Then
                                    sFromString += "'" & MySqlHelper.EscapeString(dgvImport("Trnasid", nCnt).Value.ToString) & "'"
                                    If nCnt <> dgvImport.RowCount - 1 Then
                                        If dgvImport("Trnasid", nCnt + 1).Value IsNot Nothing Then
                                            sFromString += ","
                                        End If
                                    End If
                                End If
                            Next
                            If sFromString <> "" Then
                                ' Backslashes become forward slashes so the path survives MySQL
                                ' string escaping. The child file uses the same name with 1
                                ' appended, which is the pair LoadDvg reads back on import. INTO
                                ' OUTFILE writes on the database server's file system, not the
                                ' client's.
                                Dim sPath As String = MySqlHelper.EscapeString(Me.txtPath.Text.Replace("\", "/"))
                                Dim sFilename As String = "select * into outfile '" + sPath + "' from inputdesign_master where inputdesign_master.trnasid in (" & sFromString & ");" &
                                                        "select * into outfile '" + sPath + "1' from inputdesign_child where inputdesign_child.MasterTransID in (" & sFromString & ");"
                                Services.ExecuteQuery(sFilename, True, Nothing)
                            Else
                                bTemp1 = False
                                MessageBox.Show("No Data are found....", "GARRETRA Message")
                            End If
                        Else
                            MessageBox.Show("Path is Empty", "GARRETRA Message")
                            bTemp1 = False
                        End If

                    End If
                    If bTemp1 = True Then
                        MessageBox.Show("Data are transfer....", "GARRETRA Message")
                    End If
                Else
                    MessageBox.Show("No Data are found....", "GARRETRA Message")
                    bTemp1 = False
                End If
                If bTemp1 = True Then
                    Me.Close()
                End If
            End If
        Else
            MessageBox.Show("Path is Empty", "GARRETRA Message")
        End If
    End Sub

    ''' <summary>
    ''' Undoes the panel swap that Next made in btnNextFinish_Click; both grids keep their contents.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Me.btnNextFinish.Text = "&Next"
        If lImpExp = True Then
            lblPath.Visible = True
            txtPath.Visible = True
            btnBrowse.Visible = True
            gpbExportImport.Visible = False

        Else
            lblPath.Visible = False
            txtPath.Visible = False
            btnBrowse.Visible = False
            gpbExportImport.Visible = True
        End If
        btnPrev.Enabled = False
    End Sub


    ''' <summary>
    ''' Import needs an existing file to read and export needs a name to write, hence the two dialog
    ''' types. The chosen name goes straight into txtPath.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If (lImpExp = True) Then
            Dim diaOpnFile As New OpenFileDialog
            diaOpnFile.CheckFileExists = True
            diaOpnFile.CheckPathExists = True
            diaOpnFile.Filter = "All files|*.*"
            diaOpnFile.ShowDialog()
            Me.txtPath.Text = diaOpnFile.FileName
        Else
            Dim diaSvFile As New SaveFileDialog
            diaSvFile.Filter = "All files|*.*"
            diaSvFile.ShowDialog()
            Me.txtPath.Text = diaSvFile.FileName
        End If
    End Sub
    ''' <summary>
    ''' Gives temp_inputdesign_master and temp_inputdesign_child the structure of the live tables by
    ''' copying those tables and then deleting every row, so the loaded file rows land in a matching
    ''' layout. The adapter only runs the batch, and the table it fills is discarded. The chosen
    ''' grid is emptied so that earlier selections are not imported.
    ''' </summary>
    Private Sub LoadData()
        Dim dt As New DataTable


        Try
            Dim qStr As String =
                    " drop table if exists temp_inputdesign_master; " &
                 " create table temp_inputdesign_master select * from `inputdesign_master`; " &
                 " delete from temp_inputdesign_master; " &
                 " drop table if exists temp_inputdesign_child; " &
                 " create table temp_inputdesign_child select * from `inputdesign_child`; " &
                 " delete from temp_inputdesign_child; " &
                 " commit; "
            Using idaTemp = New MySqlDataAdapter(qStr, mysqlConn)
                idaTemp.Fill(dt)
            End Using

            dgvImport.Rows.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LoadData")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub LoadDvg()
        Dim squery As String = ""
        Dim dt As New DataTable
        Dim trans As MySqlTransaction = Nothing
        Try
            If lImpExp = True Then
                Dim sPath As String = MySqlHelper.EscapeString(Me.txtPath.Text.Replace("\", "/"))
                ' Reads the same file pair that export writes: the path for masters and the path
                ' with 1 appended for children. Both loads run in one transaction, committed after
                ' the batch.
                squery = " load data infile '" + sPath + "' into table temp_inputdesign_master;" &
                        " load data infile '" + sPath + "1' into table temp_inputdesign_child;"
                Using Command As New MySqlCommand(squery, mysqlConn, trans)
                    trans = mysqlConn.BeginTransaction()
                    Command.ExecuteNonQuery()
                    trans.Commit()
                End Using
                dt.Dispose()
                dt.Reset()
                dt.Rows.Clear()
                ' Rows with an empty PadName are left out of the available list.
                squery = "select * from temp_inputdesign_master where PadName <> '';"
            Else
                squery = "select * from inputdesign_master where PadName <> '';"
            End If

            Using ida As New MySqlDataAdapter(squery, mysqlConn)
                ida.Fill(dt)
            End Using
            ' Rows are written by position ilp, which matches the index each Add produces as long
            ' as the grid starts with no data rows.
            For ilp As Integer = 0 To dt.Rows.Count - 1
                dgvEport.Rows.Add()
                dgvEport("Trnasid", ilp).Value = dt.Rows(ilp).Item("Trnasid")
                dgvEport("PadName", ilp).Value = dt.Rows(ilp).Item("PadName")
            Next
            ' Sorting on the hidden Trnasid column keeps the list in id order.
            dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Message")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current row from the available grid to the chosen one. Rows.Add inserts above the
    ''' trailing blank row, so the new row sits at RowCount - 2. For example, with three data rows
    ''' plus the blank one, RowCount becomes 5 and the new row is index 3. The Nothing check keeps
    ''' the blank row from being moved.
    ''' </summary>
    Private Sub btnSingleImport_Click(sender As Object, e As EventArgs) Handles btnSingleImport.Click
        If dgvEport.RowCount <> 0 Then
            If dgvEport("PadName", dgvEport.CurrentRow.Index).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                dgvImport("Trnasid", dgvImport.RowCount - 2).Value = dgvEport("Trnasid", dgvEport.CurrentRow.Index).Value
                dgvImport("PadName", dgvImport.RowCount - 2).Value = dgvEport("PadName", dgvEport.CurrentRow.Index).Value
                dgvEport.Rows.Remove(dgvEport.Rows(dgvEport.CurrentRow.Index))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies every row that has a PadName, which skips the blank trailing row, then empties the
    ''' source grid.
    ''' </summary>
    Private Sub btnAllImport_Click(sender As Object, e As EventArgs) Handles btnAllImport.Click
        For ilp As Integer = 0 To dgvEport.RowCount - 1
            If dgvEport("PadName", ilp).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                dgvImport("Trnasid", dgvImport.RowCount - 2).Value = dgvEport("Trnasid", ilp).Value
                dgvImport("PadName", dgvImport.RowCount - 2).Value = dgvEport("PadName", ilp).Value
            End If
        Next
        dgvEport.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Does what btnSingleImport_Click does, in the other direction. The available grid is then
    ''' resorted by id so a returned row falls back into place.
    ''' </summary>
    Private Sub btnSingleExport_Click(sender As Object, e As EventArgs) Handles btnSingleExport.Click
        If dgvImport.Rows.Count <> 0 Then
            If dgvImport("PadName", dgvImport.CurrentRow.Index).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport("Trnasid", dgvEport.RowCount - 2).Value = dgvImport("Trnasid", dgvImport.CurrentRow.Index).Value
                dgvEport("PadName", dgvEport.RowCount - 2).Value = dgvImport("PadName", dgvImport.CurrentRow.Index).Value
                dgvImport.Rows.Remove(dgvImport.Rows(dgvImport.CurrentRow.Index))
            End If
        End If
        dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        dgvEport.Refresh()
    End Sub
    ''' <summary>
    ''' Moves all chosen rows back. Unlike the single move, this does not resort the available grid.
    ''' </summary>
    Private Sub btnAllExport_Click(sender As Object, e As EventArgs) Handles btnAllExport.Click
        For ilp As Integer = 0 To dgvImport.RowCount - 1
            If dgvImport("PadName", ilp).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport("Trnasid", dgvEport.RowCount - 2).Value = dgvImport("Trnasid", ilp).Value
                dgvEport("PadName", dgvEport.RowCount - 2).Value = dgvImport("PadName", ilp).Value
            End If
        Next
        dgvImport.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Double-clicking an available row does the same as btnSingleImport_Click.
    ''' </summary>
    Private Sub dgvEport_DoubleClick(sender As Object, e As EventArgs) Handles dgvEport.DoubleClick
        If dgvEport.RowCount <> 0 Then
            If dgvEport("PadName", dgvEport.CurrentRow.Index).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                dgvImport("Trnasid", dgvImport.RowCount - 2).Value = dgvEport("Trnasid", dgvEport.CurrentRow.Index).Value
                dgvImport("PadName", dgvImport.RowCount - 2).Value = dgvEport("PadName", dgvEport.CurrentRow.Index).Value
                dgvEport.Rows.Remove(dgvEport.Rows(dgvEport.CurrentRow.Index))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a chosen row does the same as btnSingleExport_Click, including the resort.
    ''' </summary>
    Private Sub dgvImport_DoubleClick(sender As Object, e As EventArgs) Handles dgvImport.DoubleClick
        If dgvImport.Rows.Count <> 0 Then
            If dgvImport("PadName", dgvImport.CurrentRow.Index).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport("Trnasid", dgvEport.RowCount - 2).Value = dgvImport("Trnasid", dgvImport.CurrentRow.Index).Value
                dgvEport("PadName", dgvEport.RowCount - 2).Value = dgvImport("PadName", dgvImport.CurrentRow.Index).Value
                dgvImport.Rows.Remove(dgvImport.Rows(dgvImport.CurrentRow.Index))
            End If
        End If
        dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        dgvEport.Refresh()
    End Sub
End Class
