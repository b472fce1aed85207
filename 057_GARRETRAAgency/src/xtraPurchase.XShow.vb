' Builds and opens the agency purchase entry form. The constructor creates helper objects and
' opens a MySQL connection for the named database. XShow then binds the form to an MDI parent,
' stores the company, user, menu type and accounting year, and prepares the grid. Data is
' refreshed and the form is shown only when grid setup succeeds; otherwise the form closes. A zero
' bill id starts a blank entry row, while any other id loads that bill.
Imports C1.Win.C1FlexGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports GARRETRA.Validators.verify
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core

Partial Public Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

    Public WithEvents msktxt_EDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtbilldt As System.Windows.Forms.MaskedTextBox

#Region "Attribute Variables"

    Private _USERID As Integer = 0
    Private _COMPANYID As Integer = 0
    Private _MENUTYPE As Integer = 0
    Private _ACYEAR As String = ""
    Private _OLDBILL As DataSet = New DataSet
    Private _TRANPOTS As DataTable = New DataTable
    Private AUTO_UPDATE As Boolean = False
    Private CANCEL_AUTO_UPDATE As Boolean = False

#End Region

#Region "Methods"

    Public Sub New(ByVal databasename As String)
        Me.InitializeComponent()
        Me._BCKCOLOR = Color.LightSkyBlue
        Me._CONFIG = New GARRETRA.Core.ConfigReader
        Me._Validator = New GARRETRA.Validators.verify
        Me._comndatasaver = New GARRETRA.Common.DataSaver
        Me._Services = New RaldaDor.Services.Fetch(databasename)
        Me._CONN = New MySqlConnection(Me._Services.GetConnectionString)
        Me._Messaging = New GARRETRA.Messaging.ManageMessages
        Me._COMNFNC = New GARRETRA.Common.comfunc

        ' Only a MySqlException is caught here; it shows the error and closes the form from inside
        ' its own constructor.
        Try
            Me._CONN.Open()
        Catch ex As MySqlException
            XtraMessageBox.Show("[New Instance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Public Sub XShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal mnuType As Integer, ByVal acyear As String, Optional ByVal pbillid As Integer = 0)
        Me.MdiParent = parant
        Me._COMPANYID = companyid
        Me._USERID = userid
        Me._MENUTYPE = mnuType
        Me._ACYEAR = acyear
        Me.Text = "Agency - Purchases"
        Me.lblKeys.Text = "F3 key Shows Dispatch details | Shift+Del key removes selected entry/voucher | Ins key inserts new row"

        If InitializeGrid() = True Then
            RefreshData()
            Me.Show()
            ' Column setup runs after Show, once the form is visible.
            SetGrdCols()

            ' Both branches then count bills and focus the entry date; only the source of the rows
            ' differs.
            If pbillid = 0 Then
                Call InsertNewRowAtLast()
                Call SetBillCount()
                Me.msktxt_EDate.Select()
                Me.msktxt_EDate.Focus()
            Else
                Call LoadBill(pbillid)
                Call SetBillCount()
                Me.msktxt_EDate.Select()
                Me.msktxt_EDate.Focus()
            End If
        Else
            CloseMe()
        End If

    End Sub

#End Region

End Class
