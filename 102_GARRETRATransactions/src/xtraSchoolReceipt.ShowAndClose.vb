' Builds the school fees receipt form and opens its MySQL connection when constructed. xShow
' stores the company, menu type, user and academic year in shared fields, then depends on SetCtrl:
' on success it generates a voucher and shows the form as an MDI child with the class combo
' focused. On failure it calls CloseMe, which drops the helpers, disposes the form and closes the
' connection.
Imports MySql.Data.MySqlClient
Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
    Private _ISDYNAMIC As Boolean = False
    Private _SELECTED_ROW As Integer = 0
    Private _EDITMODE As Boolean = False
#End Region

#Region "Class Instance"
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMN = New GARRETRA.Common.comfunc()
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _DATASAVE = New GARRETRA.Common.DataSaver
        _VERIFY = New GARRETRA.Validators.verify
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' A failed open is only reported in a message box, so construction still finishes with an
        ' unopened connection.
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal Companyid As Integer, ByVal menutype As Integer, ByVal acyear As String, ByVal UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "Fees Receipt [School]"
        _COMPANYID = Companyid
        _MENUTYPE = menutype
        _USERID = UserID
        _ACYEAR = acyear
        Dim ret = SetCtrl()
        ' The voucher, display and focus steps all run only after SetCtrl reports success.
        If ret Then
            GenerateVoucher()
            Me.Show()
            CMB_CLASS.SelectAll()
            CMB_CLASS.Focus()
            AlignCtrls()
        Else
            CloseMe()
        End If
    End Sub

    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMMN = Nothing
            _CTRLBIND = Nothing
            _DATASAVE = Nothing
            _VERIFY = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The Finally block closes the connection even if Dispose throws, because the empty
            ' Catch swallows that error.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
#End Region

End Class
