' Opens a MySQL connection when the form is built, then XShow stores the company, user and year
' context, prepares the editors, shows the form and sets up the grid, closing the form if that
' setup fails.
Imports GARRETRA.Listers.Utils
Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

    Private _companyid As Integer = 0
    Private _Userid As Integer = 0
    Private _AcYear As String = ""
    Dim _COMN As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
    Dim _Varify As GARRETRA.Validators.verify = New GARRETRA.Validators.verify
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        ' The connection string comes from the service built for databasename, and the connection
        ' is left open after construction.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
    Public Sub XShow(ByVal parant As System.Windows.Forms.Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal AcYear As String)
        Me.Text = "Product Stock Entry [Detailed]"
        dtEdit.EditValue = Now.Date
        Me.MdiParent = parant
        ' Stored before GetStokExist and grid setup run.
        _companyid = companyid : _Userid = userid : _AcYear = AcYear
        layProgress.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' Index 2 selects the third entry in the mode list.
        cmbMode.SelectedIndex = 2
        GetStokExist()
        Me.Show()
        ' Appearance, focus and totals are applied only when grid setup succeeds; otherwise the
        ' already shown form is closed.
        If InitializeGrd() = True Then
            _Services.SetFlexGridAppearance(Me)
            flxEntry.Select()
            FocusColumn()
            SetTotal()
        Else
            CloseMe()
        End If
    End Sub
End Class
