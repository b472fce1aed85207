' Fluent Design MDI child form that opens its own MySQL connection, using the connection string
' from Fetch, as soon as it is constructed. xShow then attaches it to a parent form, records the
' company id and shows it. The account-balance element docks the shared ucAcBalance panel into the
' container. Closing the form, or failing to open the connection, disposes the form and closes the
' connection.
Imports DevExpress.XtraBars.FluentDesignSystem
Imports RaldaDor.Services
Imports DevExpress.XtraEditors

Public Class FDMessaging
    Private Services As Fetch
    Private MySqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private CompanyId As Integer

    Sub New(database_name As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Services = New Fetch(database_name)
        MySqlConn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        Try
            MySqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show(text:="[Connection Open]",
                                caption:=My.Application.Info.Title,
                                buttons:=MessageBoxButtons.OK,
                                icon:=MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(parant As Form, company_id As Integer)
        ' A failed connection open in the constructor has already disposed the form, so showing is
        ' skipped.
        If IsDisposed Then Exit Sub
        MdiParent = parant
        Text = "Messaging"
        CompanyId = company_id
        Show()
    End Sub

    Private Sub CloseMe()
        Try
            Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(MySqlConn) Then
                If MySqlConn.State <> ConnectionState.Closed Then
                    MySqlConn.Close()
                    MySqlConn.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub FDMessaging_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub aceAcBal_Click(sender As Object, e As EventArgs) Handles aceAcBal.Click
        ' The panel is a shared instance, so it is added and docked only once, and later clicks
        ' just bring it to the front.
        If Not containerCtrl.Controls.Contains(ucAcBalance.instance) Then
            containerCtrl.Controls.Add(ucAcBalance.instance)
            ucAcBalance.instance.Dock = DockStyle.Fill
        End If
        ucAcBalance.instance.BringToFront()
    End Sub
End Class
