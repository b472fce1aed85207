' Sets up the form: resets its company, year, amount and format fields to defaults, creates an
' empty table and three named datasets plus helper objects, then opens a MySQL connection for the
' given database.
Imports C1.C1Excel
Imports GARRETRA.Services
Imports DevExpress.XtraEditors
Imports MySql.Data
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports C1.Win.C1Input
Imports DevExpress.Utils
Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(databasename As String, CoNature As String)
        InitializeComponent()
        _CoNature = CoNature
        COMPANY_ID = 0
        USER_ID = 0
        AC_YEAR = ""
        GROSS_AMT = 0.0R
        net_sales = 0.0R
        NET_AMT = 0.0R
        _TRAC_MENU_TAG = -1212
        _PLAC_MENU_TAG = -2323
        _BS_MENU_TAG = -3434
        LOADING_AC_NAMES = False
        COMPANY_DESIMALS_FORMAT = "0.00"
        DTBLE_COMPANY = New Data.DataTable
        DSET_TRADE = New Data.DataSet("TRDAC")
        DSET_PL = New Data.DataSet("PLAC")
        DSET_BS = New Data.DataSet("BSHEET")
        validator = New GARRETRA.Validators.verify()
        ctrlBind = New GARRETRA.Common.ControlBindings()
        common = New GARRETRA.Common.comfunc()
        Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection string comes from the service object built for databasename, so Services
        ' must be created before this line.
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        Try
            CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            CloseMe()
        End Try
    End Sub

End Class
