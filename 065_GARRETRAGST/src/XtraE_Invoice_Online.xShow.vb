' Builds the e-invoice form with its helper objects and an opened MySQL connection; xShow then
' attaches it to an MDI parent, stores company, year and user, and shows it only when SetCtrl
' returns True, otherwise closing it.
Imports GARRETRA.Common
Imports GARRETRA.License
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Printing
Imports GARRETRA.Printer

Partial Public Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm

    Dim XlDataTable As New DataTable
    Dim BackgrdWorker As New System.ComponentModel.BackgroundWorker

    Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        web_service = New GARRETRA.License.WebService
        ctrl_bind = New GARRETRA.Common.ControlBindings

        ' The connection string comes from the Fetch service created above, so services must be
        ' assigned before this line.
        mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
        Try
            mysql_conn.Open()
        Catch ex As Exception
            ' On a failed open the error is reported and CloseMe runs from within the constructor.
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.MdiParent = parent
        Me.Text = "Generate e-Invoice Online"
        Me.company_id = CompanyID
        Me.ac_year = acyear
        Me.user_id = userid
        Me._production_api = True

        ' A False result closes the form without ever showing it.
        If SetCtrl() = True Then
            Me.Show()
            SetColWidth()
            TXT_DT_FROM.SelectAll()
            TXT_DT_FROM.Focus()
        Else
            CloseMe()
        End If

    End Sub

End Class
