' Builds and shows an MDI child entry form that works against a MySQL database. The constructor
' sets default state, creates helper objects and opens the connection CONN, which all later
' queries share. ShowMeNow must run after construction. It copies the menu values into the form
' and runs CommonSettings and then InitializeObj. Only when both return True does it load the
' lists, designs and bill copy and show the form; otherwise it calls CloseMe. CommonSettings and
' LoadDesigns catch their own errors and report them through the Exceptions message box instead of
' rethrowing.
Imports GARRETRA.Listers

Imports GARRETRA.Common
Imports GARRETRA.Common.DatabaseOperations
Imports System.Data.SqlClient
Imports accountLister

Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations & Loading."

    ''' <summary>
    ''' ErrGeneratedIN names the routine that failed and appears in brackets above the raw exception
    ''' message, under the application's title.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Sub New(ByVal parentform As Form, ByVal databasename As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal REFERENCE_ACCOUNT As Integer)
        InitializeComponent()
        _DESIGNWISE = False
        _parantMenu = 0
        PARENT_FRM = parentform
        ' The reference account is kept as a string and turned back into an integer with CInt in
        ' ShowMeNow and when the account combo is filled.
        REF_ACCOUNT = REFERENCE_ACCOUNT.ToString
        DATABASE_NAME = databasename
        REF_AC_NAME = ""
        COMPANY_ID = CompanyID
        USER_ID = UserID
        EPT_ID = EPTID
        AC_YEAR = AcYear
        MENU_TYPE = 0
        LOADING = False
        MENU_NAME = ""
        MENU_AC_NAME = ""
        COMPANY_DESIMALS_FORMAT = "0.00"
        BILL_MOVE_SELECTED_ACTION = ""
        listerType = "DEFAULT"
        SCREEN_WIDTH = My.Computer.Screen.Bounds.Width
        GENERATEDBILL = ""
        REPEAT_PARTY_ACCOUNT = False
        dispatchDetails = False
        ROUNDOFF_NET_AMT = True
        EDIT_MODE = False
        _BCKCOLOR = Color.LightSkyBlue
        _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        VALIDATOR = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        _WRITE_TABLE = "BTRANS"
        _READ_TABLE = "BTRANS"
        _LISTERACTYPE = Enumerations.ACCOUNTTYPES.None
        COPY_GRD = Nothing
        common = New GARRETRA.Common.comfunc
        CTRLBIND = New ControlBindings()

        ' This section has no Try block, so if the connection fails to open, the exception reaches
        ' whoever constructs the form, and no form is returned.
        Services = New RaldaDor.Services.Fetch(DATABASE_NAME)
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
#End Region

    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal DESIGNWISE As Boolean, ByVal parantMenu As Integer)
        Me.MdiParent = PARENT_FRM
        MENU_TYPE = MenuType
        MENU_NAME = MenuName
        MENU_AC_NAME = MenuAcName
        _parantMenu = parantMenu
        _DESIGNWISE = DESIGNWISE
        txt_MainAc.Text = MENU_AC_NAME
        txt_MainAc.Tag = MenuAcID
        If CommonSettings() = True Then
            If InitializeObj() = True Then
                Call RefreshItemList()
                Call AutoGenerations()
                ' The constructor sets REPEAT_PARTY_ACCOUNT to False, so this runs only if an
                ' earlier step has set it to True.
                If REPEAT_PARTY_ACCOUNT = True Then Call SetLastBillParty()
                REF_AC_NAME = Services.GetAccountName(CInt(REF_ACCOUNT), CONN, True)
                gp_vhlister.Text = "Pending Voucher Lister of " & REF_AC_NAME
                Call PrepareBillCopy()
                LoadDesigns()
                MyBase.Show()
                ' Each Select moves focus in turn, so focus ends on the date box. In the other
                ' mode the group box is hidden and focus goes to the account field.
                If _DESIGNWISE = True Then
                    gp_chlan.Select()
                    txt_bill.Select()
                    txtmsk_Date.Select()
                Else
                    UltraGroupBox1.Visible = False
                    txt_Account.Select()
                End If
            Else
                Call CloseMe()
                Exit Sub
            End If
        Else
            Call CloseMe()
            Exit Sub
        End If
    End Sub

#Region " Common Settings While loading "

    Private Function CommonSettings() As Boolean
        ' Returns True only if every step below completes. Any exception leaves it False, and the
        ' caller then closes the form.
        CommonSettings = False
        Try
            Lbl_InwVouchers.Text = ""
            TXT_REVAL_DT.Text = Now.ToString("dd/MM/yyyy hh:mm tt")
            gp_vhlister.Visible = False
            CTRLBIND.SetAccountCheckedCmbList(CMB_REF_AC, CONN, Enumerations.ACCOUNTTYPES.Supplier, "")
            CMB_REF_AC.SetEditValue(REF_ACCOUNT)
            CTRLBIND.SetTransporterComboList(CmbTransport, CONN)
            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            TxtLrDate.EditValue = Now.Date.ToString("dd/MM/yyyy")
            Using OPT = New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                If OPT.TR_PROD_MNU_EDIT = "1" Then
                    txt_MainAc.ReadOnly = False
                    txt_MainAc.TabStop = True
                Else
                    txt_MainAc.ReadOnly = True
                    txt_MainAc.TabStop = False
                End If
                ' The date can be edited only when the option's numeric value is 0. Val returns 0
                ' for empty or non-numeric text, so those values also leave it enabled.
                txtmsk_Date.Enabled = (Val(OPT.TR_HIND_BLOK_DT) = 0)
            End Using

            Call ShowItemLister(False)

            btn_copybill.Visible = False
            lbl_process.Text = ""
            pic_proc.Visible = False
            ' The default due date is seven days after today's date.
            TXT_DUE_DATE.Text = DateAdd(DateInterval.Day, 7, Now.Date)
            ' Builds a format with one zero per company decimal place. For example, 3 gives
            ' Space(3), which becomes "000", so the format is "0.000".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")

            CommonSettings = True
        Catch ex As Exception
            CommonSettings = False
            Exceptions(ex.Message, "CommonSettings")
        End Try
    End Function

    Private Sub LoadDesigns()
        Dim strsql As String = ""
        Dim ds As New DataTable

        Try
            If _DESIGNWISE Then
                ' Left-padding to ten characters with '0' sorts numeric design codes by value: "7"
                ' becomes "0000000007" and sorts before "12", which becomes "0000000012".
                strsql = "select DESIGN from designmaster order by lpad(design,10,'0');"
                ds = Services.ExecuteQuery(strsql, CONN).Tables(0)
                With CMB_LOT_DESG
                    .Items.Clear()
                    ' BeginUpdate and EndUpdate stop the combo from redrawing after each added
                    ' item.
                    .BeginUpdate()
                    For Each R As DataRow In ds.Rows
                        .Items.Add(R("DESIGN"))
                    Next
                    .EndUpdate()
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "LoadDesigns")
        Finally
            ' ds starts as a new empty table, so this Dispose always has an object, even when the
            ' query throws.
            ds.Dispose()
        End Try
    End Sub

#End Region



End Class
