' Sets up the PP fabrics production form. The constructor creates helper objects and three empty
' DataTables, then opens a MySQL connection and closes the form if that fails. xShow then attaches
' the form to an MDI parent and stores the company and menu type. Only if SetControls succeeds
' does it show the form and fill in the voucher fields. GenerateVoucher uses the open connection
' and the stored company and menu type.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid

Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        dTble_Consume = New DataTable
        dTble_Pro_Rolls = New DataTable
        dTble_Con_Rolls = New DataTable

        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try

    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal menutype As Integer)
        Me.MdiParent = parant
        Me.Text = "PP Fabrics Production"
        company_id = companyid
        menu_type = menutype

        If SetControls() Then
            Me.Show()
            SetGridColumnWidth()
            GenerateVoucher()
            TxtDate.Select()
            TxtDate.Focus()
        Else
            CloseMe()
        End If

    End Sub

    Private Sub GenerateVoucher()
        Dim vno As Integer = 0
        ' The lookup is limited to rows for the current company and menu type, so company_id and
        ' menu_type must be set first.
        vno = CInt(comn_func.GetMaxNo("ppfab_pro_mst", "vhno", mysql_conn, "coid=" & company_id & " and menutype=" & menu_type))
        TxtVoucher.Properties.MinValue = 1
        ' This lets the user pick any voucher number from 1 up to the generated one.
        TxtVoucher.Properties.MaxValue = vno
        TxtVoucher.EditValue = vno
        ' The reference number is zero-padded to ten digits, so 42 becomes "0000000042".
        TxtRefNo.Text = vno.ToString("0000000000")
    End Sub
End Class
