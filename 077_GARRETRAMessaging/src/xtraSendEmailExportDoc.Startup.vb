' Builds a form whose constructor opens the MySQL connection and whose xShow stores the company
' context, prepares controls and menus, then shows the form owned by the parent. Any failure along
' the way goes to CloseMe, which disposes the connection, drops the helpers and disposes the form;
' closing the form also runs it.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.Dynamic
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        menu_type = 0
        _COMN = New GARRETRA.Common.comfunc
        _DATASAVER = New GARRETRA.Common.DataSaver
        _Services = New RaldaDor.Services.Fetch(databasename)
        'open connection

        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
            Exit Sub
        End Try
    End Sub

    Public Sub xShow(parent As Form, coid As Integer, ByVal companynature As String)
        ' If the connection failed in the constructor, the form is already disposed, so the call
        ' does nothing.
        If Me.IsDisposed Then Exit Sub
        parentform = parent
        Me.Text = "E-mail/Export Invoice or Voucher"
        _COID = coid
        comNature = companynature

        ' SetCtrl must succeed before menus load; if either returns False, the form is closed
        ' without being shown.
        If SetCtrl() = False Then
            CloseMe()
            Exit Sub
        End If

        If LoadMenus() = False Then
            CloseMe()
            Exit Sub
        End If

        Me.Show(parent)


    End Sub

    Private Sub CloseMe()
        ' Any error during cleanup jumps to the empty label, so closing never raises.
        On Error GoTo err_

        If Not IsNothing(_CONN) Then
            _CONN.Dispose()
        End If

        _COMN = Nothing
        _DATASAVER = Nothing
        _Services = Nothing

        Me.Dispose(True)
        GC.SuppressFinalize(Me)
        Exit Sub

err_:
    End Sub

    Private Sub xtraSendEmail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
End Class
