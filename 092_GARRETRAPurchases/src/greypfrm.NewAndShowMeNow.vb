' Sets up and shows a purchase entry form for one company, accounting year and menu entry. The
' constructor resets the form's shared state fields, opens a MySQL connection from the database
' name, splits the accounting year into its start and end years, and loads option settings over
' that open connection. ShowMeNow is called next: it stores the menu's account, takawise and
' outward flags and derives the decimal format. Only if object initialization and the common
' settings both succeed does it fill dates, the main account and entry numbers and show the form;
' otherwise it runs the close handler and closes. CheckMenu reads menu settings into the same
' takawise and reference account fields.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports System.Data
Imports GARRETRA.Validators
Imports System.Drawing.Printing
Imports DevExpress.Utils.About

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    Private EvaluatEv As New ExpressionEv.ComputeExpressions
    Private ColCheckEx As New ColumnCheckEx.CheckColumn


    ''' <summary>
    ''' Shows a warning box with the failing routine's name in brackets and the exception message on
    ''' the line below it.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + Chr(13) + Chr(10) + "Please contact the Software Vendor to inform about this exception." + Chr(13) + Chr(10) + "Sorry for the inconvenience." + vbNewLine + vbNewLine + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbNewLine + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Order matters here: conn is opened before APP_OPTION is created, because that call is passed
    ''' the open connection together with the company and year.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        InitializeComponent()
        LOADING = False
        PRINTMODE = "NONE"
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        ALLOW_DESPATCH_DETAILS = True
        BILL_MOVE_SELECTED_ACTION = ""
        TAKAWISE_PURCHASE_ENABLED = False
        SIMPLE_TAKAWISE_PURCHASE = True
        ACTIVATEOUTWARDENTRY = False
        SINGLE_ACCOUNT_POSTING = False
        ACCOUNT_AUTO_CASTING = False
        COMPANY_DESIMALS_FORMAT = "0"
        ROUNDOFF_NET_AMT = False
        _GET_DATA_TBLE = "ctrans"
        _WEAVER = 0
        _TOTMTRS = 0
        _DISC_PERC = 0
        REPEAT_PARTY_ACCOUNT = False
        TAKA_TABLE = New DataTable
        ENABLE_AUTO_ENTRY = True
        REFERENCE_ACCOUNT_ID = 0
        LOADING_ORDER = False
        AC_POSTING = "YES"
        _ComnFunc = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        ' AcYear must hold a hyphen with numbers on both sides; without a hyphen yearParts(1) is
        ' out of range, and a non-numeric part makes CInt throw.
        Dim yearParts() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        _AcFromDateYear = CInt(yearParts(0))
        _AcToDateYear = CInt(yearParts(1))
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _EPTemplateID = EPTID
        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _SDays = 0
        CopiedString = ""
        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0
        _ScreenWidth = 0
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        _bckColor = Color.Wheat
        MdiParent = ParentFrm
        yearParts = Nothing
        dsBills = New DataSet
        aListBill = New ArrayList
        lbl_TDS_msg.Tag = False
        ' Replaces the zero set above with the primary screen's pixel width.
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        APP_OPTION = New GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas")
    End Sub

    ''' <summary>
    ''' The decimal format is "0." followed by one zero per decimal place the company uses, so 2
    ''' places gives "0.00".
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal Takawise As Integer, ByVal activateOutward As String, ByVal RefAccountID As Integer)
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        EditMode = False
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        lbl_outvhnos.Text = ""
        ' Only a Takawise value of exactly 1 enables takawise entry, while any activateOutward
        ' string other than "0", including an empty one, enables outward entry.
        TAKAWISE_PURCHASE_ENABLED = IIf(Takawise = 1, True, False)
        ACTIVATEOUTWARDENTRY = IIf(activateOutward = "0", False, True)
        REFERENCE_ACCOUNT_ID = RefAccountID
        'Get decimal utilisation settings
        COMPANY_DESIMALS_FORMAT = "0." & Replace$(Space$(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")


        'Initialize Objects
        If (InitializeObjects()) Then
            'call any specific controls to get the broker data
            If (CommonSettings(EditMode)) Then

                txtmsk_Date.Text = Now.Date.ToString 'LOAD THE DATE OF TRANS
                txtmsk_Date.Text = Now.Date.ToString 'LOAD THE DATE OF TRANS
                txtmsk_ChlnDate.Text = Now.Date.ToString
                txtmsk_ChkrDate.Text = Now.Date.ToString

                'Set Account Name
                txt_MainAc.Text = _mnuAccountName
                ' The Tag holds the account ID while the Text shows the name, so later code can
                ' read the ID without looking the name up.
                txt_MainAc.Tag = _mnuMasterAcID


                'Set the Auto generate entry numbers
                AutoGenerations()

                'Show Screen
                Me.Show()

            Else
                ' The close handler is called directly with Nothing for both sender and event
                ' arguments, so it must not depend on either.
                PurchaseIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Information)
            PurchaseIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The mnuType value is concatenated straight into the query text.
    ''' </summary>
    Private Sub CheckMenu(ByVal mnuType As Integer)
        'Initialize with defaults
        Dim sqlQry As String = "", dtTable As New DataTable
        Try
            sqlQry = "SELECT * FROM menumaster WHERE MenuType=" & mnuType & ";"
            Using sqlDa As New MySqlDataAdapter(sqlQry, conn)
                sqlDa.Fill(dtTable)
            End Using
            ' If several rows match, the last one decides both fields; with no rows both fields
            ' keep their previous values.
            For Each dr As DataRow In dtTable.Rows
                'Check the taka wise parameter
                If (dr("taka_wise") = "1") Then
                    TAKAWISE_PURCHASE_ENABLED = True
                Else
                    TAKAWISE_PURCHASE_ENABLED = False
                End If

                'Check for the reference account
                REFERENCE_ACCOUNT_ID = Val(dr("ref_account"))
            Next
        Catch ex As Exception
            ' The failure is reported and the method returns normally, so the caller cannot tell
            ' that the settings were not read.
            Exceptions(ex.Message, "CheckMenu")
        Finally
            dtTable.Dispose()
        End Try
    End Sub

End Class
