' Shows a cheque-print window that lists payment menus for the user to pick from. The constructor
' opens a MySQL connection that stays open for the form's life. ShowMeNow then fills the menu
' combo from that connection. It displays the form as an MDI child only when at least one menu
' loads, and otherwise tears the form down. CloseMe is the teardown path, reached from the close
' button, the FormClosing event and a failed load, and it closes the connection in its Finally
' block.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.ItemData1
Imports C1.Win.C1FlexGrid
Public Class ChequePrintForm
    ''' <summary>
    ''' Opened in the constructor, so it is already open when LoadPayMenus runs; CloseMe closes it.
    ''' </summary>
    Dim CONN As MySqlConnection
    Dim Services As RaldaDor.Services.Fetch
    Private USER_ID, COMPANY_ID As Integer
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection string comes from the service created for the given database name, so
        ' both work against the same database.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' USER_ID and COMPANY_ID are stored before the menus load; if the load fails, the form is
    ''' disposed without ever being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pcoid As Integer, ByVal userid As Integer)
        Me.Text = "Common Cheque Print"
        Me.MdiParent = parent
        USER_ID = userid
        COMPANY_ID = pcoid

        If LoadPayMenus() Then
            MyBase.Show()
        Else
            CloseMe()
        End If
    End Sub
    Private Sub AlignCtrls()
        Try
            ' Centres the group box in the form; for a form width of 800 and a group width of 600,
            ' Left becomes 100.
            gp_main.Left = CInt((Me.Width - gp_main.Width) / 2)
            gp_main.Top = CInt((Me.Height - gp_main.Height) / 2)

            ' The close button lines up with the group's right edge and sits 3 pixels below it,
            ' with Print All 3 pixels to its left.
            btn_close.Left = gp_main.Left + gp_main.Width - btn_close.Width
            btn_close.Top = gp_main.Top + gp_main.Height + 3
            btn_Printall.Left = btn_close.Left - btn_Printall.Width - 3
            btn_Printall.Top = btn_close.Top
        Catch exp As Exception
            MessageBox.Show(exp.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub chqpntform_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                       Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub chqpntform_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes only when Ctrl is not held; Ctrl+P triggers Print All and Ctrl+W triggers
        ' Show.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.P Then
            btn_Printall.PerformClick()
        End If
        If e.Control And e.KeyCode = Keys.W Then
            btn_show.PerformClick()
        End If
    End Sub

    Private Sub chkpntform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Errors from disposing are swallowed so that the Finally block can still close the connection
    ''' if it is not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    Private Sub chqpntform_Resize(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                            Handles btn_close.Click
        CloseMe()
    End Sub

    Private Sub btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show.Click

    End Sub

    Private Sub btn_show_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles btn_Printall.Enter, _
                                btn_close.Enter, _
                                btn_show.Enter
        ' All three buttons share the Enter and Leave handlers, so whichever button has focus
        ' turns red and goes back to black on leaving.
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_show_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles btn_Printall.Leave, _
                                btn_close.Leave, _
                                btn_show.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub
    Private Function LoadPayMenus() As Boolean
        Dim flag As Boolean = False
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            ' Only menu types 301 to 399 are read, in TrnasID order, and the combo keeps that
            ' order.
            sql = "SELECT MenuDesc,MenuType FROM menumaster WHERE (MenuType BETWEEN 301 AND 399) ORDER BY TrnasID;"
            Using da As New MySqlDataAdapter(sql, CONN)
                da.Fill(dt)
            End Using
            With cmb_menus
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Items.Add(New ItemData1(CStr(dr("MenuDesc")), CInt(dr("MenuType")), ""))
                Next
                .EndUpdate()
                ' The first entry is preselected; an empty result returns False, so ShowMeNow
                ' closes the form instead of showing it.
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                    flag = True
                Else
                    MessageBox.Show("There is no Payment Menu added.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            ' Any database or conversion error, such as a null MenuDesc failing CStr, also returns
            ' False after the message.
            flag = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [LoadPayMenus]",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return flag
    End Function
End Class
