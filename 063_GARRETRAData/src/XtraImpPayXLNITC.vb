' Shows an MDI child form that opens its own MySQL connection in the constructor, using the
' connection string from the service object for the named database. XShowMe records the user and
' year, attaches the form to its parent and shows it only when SetControls succeeds, otherwise
' tearing it down through CloseMe, which also runs on closing.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Public Class XtraImpPayXLNITC
    Private mysqlConn As MySqlConnection
    Private garretraCommon As GARRETRA.Common.comfunc
    Private garretraServices As RaldaDor.Services.Fetch

    Private user_id As Integer
    Private ac_year As String

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        garretraServices = New RaldaDor.Services.Fetch(databasename)
        garretraCommon = New GARRETRA.Common.comfunc()

        ' An open failure is only reported, so the form is still built with a connection that is
        ' unopened, or Nothing if creating it threw.
        Try
            mysqlConn = New MySqlConnection(garretraServices.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub XShowMe(ByVal parent As Form, ByVal userid As Integer, ByVal acyear As String)
        Me.Text = "Import Payments - NITC"
        Me.MdiParent = parent
        user_id = userid
        ac_year = acyear
        If SetControls() = True Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetControls() As Boolean
        SetControls = False
        Try

            SetControls = True
        Catch ex As Exception
            SetControls = False
            XtraMessageBox.Show("[SetControls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Private Sub CloseMe()
        Try
            garretraServices = Nothing
            garretraCommon = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Finally disposes the connection even if disposing the form throws, and the IsNothing
            ' check covers a failed connection creation.
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()

        End Try
    End Sub

    Private Sub XtraImpPayXLNITC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

End Class
