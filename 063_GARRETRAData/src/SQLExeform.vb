' A Windows form that runs SQL typed by the user against the MySQL database named at construction,
' over one connection opened in the constructor and closed when the form closes. Text that starts
' with SELECT is filled into a new DataTable bound to the result grid; any other text runs as a
' non-query, but only after a Yes/No prompt. The editor's right button starts execution and is
' enabled only while the text has a non-blank character. Resizing re-lays out the groups and
' buttons, and printing needs at least one data row.
#Region " Imports "

Imports GARRETRA.Core.SharedCLS
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.Data.Common
Imports C1.C1Excel
Imports System.IO.File
Imports GARRETRA.Core.SharedCLS.General
Imports GARRETRA.Core.SharedCLS.Security

#End Region

Public Class SQLExeform

#Region " Coding "
    Private Services As Fetch
    ''' <summary>
    ''' Both execution paths share this connection, which stays open for the form's lifetime until
    ''' CloseMe closes it.
    ''' </summary>
    Private CONN As MySqlConnection

    Public Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Services = New Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' The connection opens here, so a connection failure is thrown from the constructor before
        ' the form can be shown.
        CONN.Open()

    End Sub

    Public Sub ShowMeNow(ByVal parant As Form)
        Me.MdiParent = parant
        Me.Text = "Execute SQL Script"


        ' One fixed header row and no columns leave the grid empty, which is the state
        ' btn_print_Click reports as having nothing to print.
        flx_result.Rows.Count = 1
        flx_result.Rows.Fixed = 1

        flx_result.Cols.Count = 0
        flx_result.Cols.Fixed = 0

        ' The run button starts disabled because the text starts empty; txt_sql_TextChanged turns
        ' it on once non-blank text is typed.
        txt_sql.ButtonsRight(0).Enabled = False
        Me.Show()
    End Sub

    Private Sub SQLExeform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub


#End Region


#Region " Form Load "

    Private Sub SQLExeform_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F9 without Ctrl closes the form and Ctrl+P prints, by firing the buttons' own click
        ' handlers.
        If e.Control = False And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If

        If e.Control = True And e.KeyCode = Keys.P Then
            btn_print.PerformClick()
        End If
    End Sub

    Private Sub exeSQLform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CloseMe()

        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Placed in Finally so the connection is closed even when disposing throws, since the
            ' catch above swallows that error.
            If CONN.State <> ConnectionState.Closed Then CONN.Close()

        End Try

    End Sub

    Private Sub AlignCtrls()

        Try

            gp_SQL.Left = 2
            gp_SQL.Top = 2
            ' gp_SQL keeps its height while gp_RESULT fills the space down to the button row.
            gp_SQL.Width = Me.Width - gp_SQL.Left - 1

            gp_RESULT.Left = gp_SQL.Left
            gp_RESULT.Top = gp_SQL.Top + gp_SQL.Height + 1
            gp_RESULT.Width = gp_SQL.Width

            btn_close.Top = Me.Height - btn_close.Height - 2
            btn_close.Left = Me.Width - btn_close.Width - 2

            btn_print.Left = btn_close.Left - btn_print.Width - 2
            btn_print.Top = btn_close.Top

            ' This must run after btn_close is placed. For example, with a form height of 600, a
            ' button height of 30 and gp_SQL 150 high, btn_close.Top is 568, gp_RESULT.Top is 153,
            ' and the height is 568 - 153 - 1 = 414.
            gp_RESULT.Height = btn_close.Top - gp_RESULT.Top - 1


        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlignCtrls]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub SQLExeform_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub txt_sql_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txt_sql.EditorButtonClick
        ExecuteSQL()
    End Sub

    Private Sub txt_sql_TextChanged(sender As Object, e As EventArgs) Handles txt_sql.TextChanged
        txt_sql.ButtonsRight(0).Enabled = txt_sql.Text.Trim.Length > 0
    End Sub

    Private Sub ExecuteSQL()
        Dim dt As New DataTable

        Try

            ' Any text starting with "SELECT" in any case followed by a space, tab or line break
            ' goes to the grid without a prompt; other text takes the confirmed ExecuteNonQuery path.
            If System.Text.RegularExpressions.Regex.IsMatch(txt_sql.Text, "^\s*SELECT\s", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                'run sql

                Try
                    Me.Cursor = Cursors.WaitCursor

                    ' A fresh DataTable is filled on every run, so the grid's previous data source
                    ' is replaced rather than appended to.
                    Using adapters As New MySqlDataAdapter(txt_sql.Text, CONN)
                        adapters.Fill(dt)
                    End Using

                    flx_result.DataSource = dt

                Catch ex As MySqlException

                    ' Only MySQL errors are caught here; any other exception reaches the outer
                    ' handler after the Finally resets the cursor.
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " [SQL-SELECT]", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Finally

                    Me.Cursor = Cursors.Default

                End Try

            Else

                ' No is the default button, so pressing Enter at the prompt does not run the
                ' script.
                If MessageBox.Show("Are you sure you want to execute this script?", My.Application.Info.Title & " - Confirm SQL Sript Firing", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    Try
                        Me.Cursor = Cursors.WaitCursor

                        Using command As New MySqlCommand(txt_sql.Text, CONN)

                            ' The affected-row count is discarded: a successful run gives no
                            ' message and leaves the grid unchanged.
                            command.ExecuteNonQuery()

                        End Using

                    Catch ex As MySqlException

                        MessageBox.Show(ex.Message, My.Application.Info.Title & " [SQL]", MessageBoxButtons.OK, MessageBoxIcon.Warning)


                    Finally

                        Me.Cursor = Cursors.Default

                    End Try

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ExecuteSQL]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    Private Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click
        Dim Formname As String = "SASQLRSET"
        ' Rows.Count includes the fixed header row, so a count above 1 means at least one data
        ' row.
        If flx_result.Rows.Count > 1 Then
            flx_result.PrintGrid(Formname, PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog)
        Else
            MessageBox.Show("There is nothing to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If


    End Sub
#End Region


End Class
