' Runs a two-step wizard that copies print layouts (rows of the printmaster table) to or from a
' file, chosen by lImpExp. For import, the first step takes a file path. On Next, LoadData
' rebuilds an empty temp_printmaster table and LoadDvg loads the file into it and lists its rows
' in dgvEport. For export, the list comes straight from printmaster and the path is asked for on
' the second step. The user moves rows into dgvImport, and Finish either inserts them into
' printmaster under new numbers or writes them to the file. One connection is opened in the
' constructor and shared by LoadData and LoadDvg until the form closes.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports RaldaDor


Public Class frmImport

    ''' <summary>
    ''' True selects import and False selects export. Load reads it to lay out the first step, so
    ''' the caller must set it before the form is shown.
    ''' </summary>
    Public lImpExp As Boolean = True
    Dim mysqlConn As MySqlConnection
    Dim Services As RaldaDor.Services.Fetch

    ''' <summary>
    ''' The connection is opened here and stays open for the life of the form; FormClosing closes
    ''' it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(databasename)
        mysqlConn = New MySqlConnection(Services.GetConnectionString)
        mysqlConn.Open()
    End Sub

    Private Sub frmImport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Runs even when disposing throws, so the connection is still released.
            If mysqlConn.State <> ConnectionState.Closed Then mysqlConn.Close()
        End Try
    End Sub

  
    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.btnPrev.Enabled = False
        ' Import starts on the path step with the lists hidden; export starts on the list step
        ' with the path hidden.
        If lImpExp = True Then
            Me.gpbExportImport.Visible = False
            Me.Text = "Import"
        Else
            Me.lblPath.Visible = False
            Me.txtPath.Visible = False
            Me.btnBrowse.Visible = False
            Me.Text = "Export"
        End If


        dgvEport.Rows.Clear()
        ' Column 0 holds the hidden template number and column 1 holds the visible name.
        dgvEport.Columns.Add("Trnasid", "Trnasid")
        dgvEport.Columns.Add("PrintName", "PrintName")
        dgvEport.Columns(1).Width = 200
        dgvEport.Columns(0).Visible = False


        dgvImport.Rows.Clear()
        dgvImport.Columns.Add("Trnasid", "Trnasid")
        dgvImport.Columns.Add("PrintName", "PrintName")
        dgvImport.Columns(0).Visible = False
        dgvImport.Columns(1).Width = 200
      
        ' Export fills the source list at once; import waits until a file has been chosen and Next
        ' is pressed.
        If lImpExp = False Then
            LoadDvg()
        End If
      
    End Sub
    
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnNextFinish_Click(sender As Object, e As EventArgs) Handles btnNextFinish.Click

        Dim lPath As Boolean = True
        Dim lFinish As Boolean = True
        Dim sTransIdArr As String

        ' The path is only required up front in import mode, where it is needed to load the list;
        ' export checks it at Finish instead.
        If lImpExp = True Then
            If Me.txtPath.Text <> "" Then
                lPath = True
            Else
                lPath = False
            End If

        End If
        If lPath = True Then
            ' The caption of this button tracks the step: "&Next" on the first step, "&Finish" on
            ' the second.
            If Me.btnNextFinish.Text = "&Next" Then

                If lImpExp = True Then


                    ' LoadData must run before LoadDvg, because LoadDvg loads the file into the
                    ' temp_printmaster table that LoadData recreates.
                    LoadData()
                    LoadDvg()
                End If
                Me.btnNextFinish.Text = "&Finish"
                ' Swaps the panels: import moves from path to lists, export moves from lists to
                ' path.
                If lImpExp = True Then
                    Me.lblPath.Visible = False
                    Me.txtPath.Visible = False
                    Me.btnBrowse.Visible = False
                    Me.gpbExportImport.Visible = True
                Else
                    Me.lblPath.Visible = True
                    Me.txtPath.Visible = True
                    Me.btnBrowse.Visible = True
                    Me.gpbExportImport.Visible = False
                End If

                Me.btnPrev.Enabled = True
            Else
                ' The same check runs in export mode; only the import branch also reports when
                ' every row is blank.
                If dgvImport.RowCount > 0 Then
                    If lImpExp = True Then

                        Dim sInsert As String = ""

                        ' Each selected row gets its own INSERT ... SELECT. GetMaxNo is called
                        ' again on every pass, so each number is taken after the previous row has
                        ' been inserted.
                        For i As Integer = 0 To dgvImport.RowCount - 1
                            If dgvImport.Item("Trnasid", i).Value IsNot Nothing Then
                                sInsert = ("insert into `printmaster` (`TrnasId`, `Print`, `Company`, `CompanyAddr`, `DoublePrint`, `Size`, `PrintName`, `RichText`, `ItemPrint`, `SubItemPrintVert`, `SubItemPrintHorz`, `ImagePath`, `ImageVert`, `ImageHorz`, `PrintAddLess0`, `LeaveItemSpace`, `SumAfterEachAddless`, `pageeject`, `LandSpace`, `ItemPrintHoriz`) select " & Services.GetMaxNo("printmaster", "trnasid", "", Nothing) & ", `Print`, `Company`, `CompanyAddr`, `DoublePrint`, `Size`, `PrintName`, `RichText`, `ItemPrint`, `SubItemPrintVert`, `SubItemPrintHorz`, `ImagePath`, `ImageVert`, `ImageHorz`, `PrintAddLess0`, `LeaveItemSpace`, `SumAfterEachAddless`, `pageeject`, `LandSpace`, `ItemPrintHoriz` from temp_printmaster where trnasid in ('" & MySqlHelper.EscapeString(dgvImport.Item("Trnasid", i).Value.ToString) & "')")
                                Services.ExecuteQuery(sInsert, True, Nothing)
                            End If

                        Next
                        ' sInsert stays empty only if every row in the grid had no Trnasid value,
                        ' for example when only the blank entry row is present.
                        If sInsert = "" Then
                            lFinish = False
                            MessageBox.Show("No Data are found....", "GARRETRA Message")
                        End If

                    Else
                        If Me.txtPath.Text <> "" Then


                            ' Builds a quoted, comma-separated list for the IN clause. A comma is
                            ' added only when the next row has a value, so a blank last row leaves
                            ' no trailing comma. Example: rows 3, 7 and a blank row give '3','7'.
                            For i As Integer = 0 To dgvImport.RowCount - 1
                                If dgvImport.Item("Trnasid", i).Value IsNot Nothing Then
                                    sTransIdArr &= "'" & MySqlHelper.EscapeString(dgvImport.Item("Trnasid", i).Value.ToString) & "'"
                                    If i <> dgvImport.RowCount - 1 Then
                                        If dgvImport.Item("Trnasid", i + 1).Value IsNot Nothing Then
                                            sTransIdArr &= ","
                                        End If
                                    End If
                                End If
                            Next

                            If sTransIdArr <> "" Then
                                ' The MySQL server writes INTO OUTFILE, so the path is on the
                                ' server's file system and MySQL will not overwrite an existing
                                ' file. Backslashes are turned into forward slashes before the
                                ' path is escaped.
                                Dim sQueryImport As String = "select * into outfile '" & MySqlHelper.EscapeString(Me.txtPath.Text.Replace("\", "/")) & "' from printmaster where trnasid in (" & sTransIdArr & ")"
                                Services.ExecuteQuery(sQueryImport, True, Nothing)
                            Else
                                lFinish = False
                                MessageBox.Show("No Data are found....", "GARRETRA Message")
                            End If
                        Else
                            MessageBox.Show("Path is Empty", "GARRETRA Message")
                            lFinish = False
                        End If
                    End If
                    If lFinish = True Then MessageBox.Show("Data are transfer....", "GARRETRA Message")
                Else
                    MessageBox.Show("No Data are found....", "GARRETRA Message")
                    lFinish = False
                End If
                ' The form stays open after any failure message, so the user can correct the input
                ' and press Finish again.
                If lFinish = True Then
                    Me.Close()
                End If
            End If
        Else
            MessageBox.Show("Path is Empty", "GARRETRA Message")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns to the first step. In import mode, pressing Next again reruns LoadData, which drops
    ''' the earlier temp table and clears the selected list.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click

        Me.btnNextFinish.Text = "&Next"
        If lImpExp = True Then
            Me.lblPath.Visible = True
            Me.txtPath.Visible = True
            Me.btnBrowse.Visible = True
            Me.gpbExportImport.Visible = False
        Else
            Me.lblPath.Visible = False
            Me.txtPath.Visible = False
            Me.btnBrowse.Visible = False
            Me.gpbExportImport.Visible = True
        End If

        Me.btnPrev.Enabled = False
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ' Import needs an existing file to read, so it uses an open dialog; export picks a target
        ' name with a save dialog. If the dialog is cancelled, txtPath gets an empty name, which
        ' is later reported as "Path is Empty".
        If lImpExp = True Then

            Dim sOpenFd As New OpenFileDialog
            With sOpenFd
                .CheckFileExists = True
                .CheckPathExists = True
                .Filter = "All files|*.*"
                .ShowDialog()
                Me.txtPath.Text = .FileName
            End With
        Else
            Dim sSaveFd As New SaveFileDialog
            With sSaveFd
                .Filter = "All files|*.*"
                .ShowDialog()
                Me.txtPath.Text = .FileName
            End With

        End If
    End Sub

    Private Sub LoadData()
        Dim sSelQry As String
        Dim dtTbl As New DataTable
        Try
            ' Creates temp_printmaster with the same columns as printmaster and then deletes its
            ' copied rows, leaving an empty table ready for LOAD DATA. The adapter is used only to
            ' run these statements; the filled table is thrown away.
            sSelQry = " drop table if exists temp_printmaster; " & _
             " create table temp_printmaster select * from `printmaster`; " & _
             " delete from temp_printmaster; " & _
             " commit; "
            Using sAdpt As New MySqlDataAdapter(sSelQry, mysqlConn)
                sAdpt.Fill(dtTbl)
            End Using
            ' Clears any selection left from an earlier pass, since those rows referred to the old
            ' temp table.
            dgvImport.Rows.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LoadData")
        Finally
            dtTbl.Dispose()
        End Try
    End Sub

    Private Sub LoadDvg()
        Dim sSelQry As String = ""
        Dim dtblMain As New DataTable()
        Dim trans As MySqlTransaction = Nothing

        Try
            If lImpExp = True Then
                ' LOAD DATA INFILE is read by the server, so the path must exist on the database
                ' host and be in the format SELECT ... INTO OUTFILE writes by default.
                sSelQry = " load data infile '" & MySqlHelper.EscapeString(Me.txtPath.Text.Replace("\", "/")) & "' into table temp_printmaster"

                Using sCmd As New MySqlCommand(sSelQry, mysqlConn, trans)
                    trans = mysqlConn.BeginTransaction()
                    Call sCmd.ExecuteNonQuery()
                    trans.Commit()
                End Using
                dtblMain.Dispose()
                dtblMain.Reset()
                dtblMain.Rows.Clear()
                ' Both branches list only rows with a non-empty PrintName, so unnamed layouts can
                ' never be chosen.
                sSelQry = "select * from temp_printmaster where PrintName <> '';"
            Else
                sSelQry = "select * from printmaster where PrintName <> '';"
            End If

            Using sAdpt As New MySqlDataAdapter(sSelQry, mysqlConn)
                sAdpt.Fill(dtblMain)
            End Using

            dgvEport.Rows.Clear()
            For i As Integer = 0 To dtblMain.Rows.Count - 1
                dgvEport.Rows.Add()
                dgvEport.Item("Trnasid", i).Value = dtblMain.Rows(i).Item("Trnasid")
                dgvEport.Item("PrintName", i).Value = dtblMain.Rows(i).Item("PrintName")
            Next
            ' Sorts by the hidden Trnasid column so the list appears in number order.
            dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Catch ex As Exception
            ' On any failure the grid may stay empty or partly filled; the wizard still moves to
            ' the next step.
            MessageBox.Show(ex.Message, "GARRETRA Message")
            Exit Sub
        End Try
    End Sub

    Private Sub btnSingleImport_Click(sender As Object, e As EventArgs) Handles btnSingleImport.Click
        If dgvEport.RowCount <> 0 Then


            If dgvEport.Item("PrintName", dgvEport.CurrentRow.Index).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                ' RowCount - 2 addresses the row just added, assuming the grid keeps a trailing
                ' blank entry row. This is also why rows whose value is Nothing are skipped.
                dgvImport.Item("Trnasid", dgvImport.RowCount - 2).Value = dgvEport.Item("Trnasid", dgvEport.CurrentRow.Index).Value
                dgvImport.Item("PrintName", dgvImport.RowCount - 2).Value = dgvEport.Item("PrintName", dgvEport.CurrentRow.Index).Value
                dgvEport.Rows.Remove(dgvEport.Rows(dgvEport.CurrentRow.Index))

            End If
        End If
    End Sub

    Private Sub btnAllImport_Click(sender As Object, e As EventArgs) Handles btnAllImport.Click
        For i As Integer = 0 To dgvEport.RowCount - 1
            If dgvEport.Item("PrintName", i).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                dgvImport.Item("Trnasid", dgvImport.RowCount - 2).Value = dgvEport.Item("Trnasid", i).Value
                dgvImport.Item("PrintName", dgvImport.RowCount - 2).Value = dgvEport.Item("PrintName", i).Value

            End If
        Next
        ' Only rows with a name were copied, but the whole source list is cleared.
        dgvEport.Rows.Clear()
    End Sub

    Private Sub btnSingleExport_Click(sender As Object, e As EventArgs) Handles btnSingleExport.Click
        If dgvImport.Rows.Count <> 0 Then

            If dgvImport.Item("PrintName", dgvImport.CurrentRow.Index).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport.Item("Trnasid", dgvEport.RowCount - 2).Value = dgvImport.Item("Trnasid", dgvImport.CurrentRow.Index).Value
                dgvEport.Item("PrintName", dgvEport.RowCount - 2).Value = dgvImport.Item("PrintName", dgvImport.CurrentRow.Index).Value
                dgvImport.Rows.Remove(dgvImport.Rows(dgvImport.CurrentRow.Index))

            End If
        End If
        ' Re-sorts the source list so a returned row goes back to its number position and not to
        ' the end.
        dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        dgvEport.Refresh()
    End Sub

    ''' <summary>
    ''' Unlike the single-row move, this does not re-sort the source list, so returned rows keep
    ''' their order from the selected list.
    ''' </summary>
    Private Sub btnAllExport_Click(sender As Object, e As EventArgs) Handles btnAllExport.Click
        For i As Integer = 0 To dgvImport.RowCount - 1
            If dgvImport.Item("PrintName", i).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport.Item("Trnasid", dgvEport.RowCount - 2).Value = dgvImport.Item("Trnasid", i).Value
                dgvEport.Item("PrintName", dgvEport.RowCount - 2).Value = dgvImport.Item("PrintName", i).Value
            End If
        Next
        dgvImport.Rows.Clear()
    End Sub

    ''' <summary>
    ''' A double-click does the same as btnSingleImport: it moves the current row into the selected
    ''' list.
    ''' </summary>
    Private Sub dgvEport_DoubleClick(sender As Object, e As EventArgs) Handles dgvEport.DoubleClick
        If dgvEport.RowCount <> 0 Then


            If dgvEport.Item("PrintName", dgvEport.CurrentRow.Index).Value IsNot Nothing Then
                dgvImport.Rows.Add()
                dgvImport.Item("Trnasid", dgvImport.RowCount - 2).Value = dgvEport.Item("Trnasid", dgvEport.CurrentRow.Index).Value
                dgvImport.Item("PrintName", dgvImport.RowCount - 2).Value = dgvEport.Item("PrintName", dgvEport.CurrentRow.Index).Value
                dgvEport.Rows.Remove(dgvEport.Rows(dgvEport.CurrentRow.Index))

            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click does the same as btnSingleExport, including the re-sort of the source list.
    ''' </summary>
    Private Sub dgvImport_DoubleClick(sender As Object, e As EventArgs) Handles dgvImport.DoubleClick
        If dgvImport.Rows.Count <> 0 Then


            If dgvImport.Item("PrintName", dgvImport.CurrentRow.Index).Value IsNot Nothing Then
                dgvEport.Rows.Add()
                dgvEport.Item("Trnasid", dgvEport.RowCount - 2).Value = dgvImport.Item("Trnasid", dgvImport.CurrentRow.Index).Value
                dgvEport.Item("PrintName", dgvEport.RowCount - 2).Value = dgvImport.Item("PrintName", dgvImport.CurrentRow.Index).Value
                dgvImport.Rows.Remove(dgvImport.Rows(dgvImport.CurrentRow.Index))

            End If
        End If
        dgvEport.Sort(dgvEport.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        dgvEport.Refresh()
    End Sub
End Class
