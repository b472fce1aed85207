' Builds the form over one MySQL connection opened in the constructor, then shows it from xShow.
' xShow saves the company and user IDs before SetCtrls runs, and closes the form if SetCtrls
' fails.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports System.Drawing.Text

Imports DevExpress.Data.Filtering
Imports MySql.Data.MySqlClient

Imports RaldaDor
Imports C1.Win.C1FlexGrid
Partial Public Class xtraDDR
    Inherits DevExpress.XtraEditors.XtraForm

    Dim _MNUTYPE As Integer = -26051979

    Public Sub New(ByVal database As String)
        InitializeComponent()
        _COMNFNC = New comfunc()
        _DataServer = New DataSaver()
        _Services = New Services.Fetch(database)
        ' The UTF-8 character set is appended to whatever connection string the service returns.
        Dim constr As String = _Services.GetConnectionString & ";character set=utf8"
        _CONN = New MySqlConnection(constr)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed open closes the form at once, so xShow must not follow.
            CloseMe()
        End Try



    End Sub

    Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        Me.Text = "DD/LR Return [Agency] - NEW"
        _COMPNAYID = CompanyID
        _USERID = UserID
        If SetCtrls() Then

            _Services.SetFlexGridAppearance(Me)
            ' The form shows without blocking, owned by the caller's form.
            Me.Show(parant)
            ' Focus is set only after Show, once the form is visible.
            CMB_ETYPE.Select()
            CMB_ETYPE.Focus()
        Else
            CloseMe()

        End If
    End Sub
End Class
