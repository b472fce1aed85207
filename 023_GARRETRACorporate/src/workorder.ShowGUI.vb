' Sets up and opens the work order form. The constructor builds the helper objects from the
' database name and opens a MySQL connection, calling CloseMe if that fails. ShowGUI then stores
' the session context, configures the grids and runs SetControl. The form is shown only if
' SetControl succeeds; otherwise it is closed.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports C1.Win.C1FlexGrid
Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents DEF_LOOKFEEL As DevExpress.LookAndFeel.DefaultLookAndFeel

    ''' <summary>
    ''' Starts with an empty tag and a "no file" tooltip on the attachment link, and with edit mode
    ''' off.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        HLINK_ATCH_COPY.Tag = ""
        HLINK_ATCH_COPY.ToolTip = "No document file selected"
        database_name = databasename
        edit_mode = False

        service_fetch = New RaldaDor.Services.Fetch(database_name)
        comon_func = New Common.comfunc
        ctrl_binding = New GARRETRA.Common.ControlBindings
        validator = New Validators.verify

        ''set connection
        Try
            mysql_conn = New MySqlConnection(service_fetch.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Must run after the constructor. It stores the company, year, user, menu type and book
    ''' account in fields that the other methods read.
    ''' </summary>
    Public Sub ShowGUI(ByVal parent As Form, ByVal companyid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal menutype As Integer, ByVal bookacid As Integer)
        ''text
        Me.Text = "Work Order"
        Me.MdiParent = parent
        TXT_VOUCHR.Tag = 0
        company_id = companyid
        ac_year = acyear
        user_id = userid
        menu_type = menutype
        book_acid = bookacid
        grid_units = GetUnits()

        service_fetch.SetFlexGridAppearance(Me, back_color)
        '' grid report
        SetSdisGridCtrls()
        SetItemGridCtrls()
        ' Column widths and focus are set only after Show, and only when setup succeeded.
        If SetControl() = True Then
            Me.Show()
            SetGridColWidth(FLX_SHORTDIS, _fcol_sdis.dis)
            SetGridColWidth(FLX_ITEMDIS, _fcol_items.dis)
            TXT_ORDERNO.Select() : TXT_ORDERNO.Focus()
        Else
            Me.CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every step runs without an exception; any exception is shown and False
    ''' is returned.
    ''' </summary>
    Private Function SetControl() As Boolean
        Dim ret_bool As Boolean = False
        Try
            PBAR.EditValue = 0
            doc_folder = My.Application.Info.DirectoryPath & "\ordercopies\"
            selected_doc_file = ""

            HLINK_ADDNEW.Properties.Image = IMG_COL.Images(0)
            RefreshData() ''refresh data on control

            TXT_WO_DT.EditValue = Now.Date
            TXT_DT_VALID.EditValue = Now.Date

            ShowWOList(False)

            ' The lister starts with just one fixed header row; the hidden second column is
            ' captioned WorkOrder.
            FLX_LISTER.Rows.Count = 1
            FLX_LISTER.Rows.Fixed = 1
            FLX_LISTER.Cols.Count = 2
            FLX_LISTER.Cols.Fixed = 0
            FLX_LISTER.Cols(0).Caption = "WORK ORDERS"
            FLX_LISTER.Cols(1).Caption = "WorkOrder"
            FLX_LISTER.Cols(1).Visible = False
            FLX_LISTER.Cols(0).Width = FLX_LISTER.Width - 20

            ret_bool = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetControl]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret_bool
    End Function
End Class
