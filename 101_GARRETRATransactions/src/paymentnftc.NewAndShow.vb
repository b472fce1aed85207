' Sets up and opens the payment voucher entry form. The constructor stores company, year and user,
' creates empty data tables, opens one MySQL connection kept in conn and reads company options, so
' it must run before ShowForNew, which reuses that connection. ShowForNew records the menu
' account, prepares the grid, add-less and remarks lists, shows the form and picks the first
' focused field from an option. GetRemarks fills the grid's remarks column with remarks already
' stored for this menu type.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Imports C1.Win.C1FlexGrid.Util.Dom
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports RaldaDor
Imports GARRETRA.Options
Imports GARRETRA.Validators.verify
Imports GARRETRA.Validators
Imports ExpressionEv
Imports sysmanage
Imports printDilog
Imports PrintSample
Imports System.Text.RegularExpressions

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the error text and the name of the failing routine in one dialog titled with the
    ''' application title; callers report through it instead of rethrowing.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." + vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer, _
                    ByVal AcYear As String, ByVal UserID As Integer)
        Dim ACYearArray() As String
        '' This call is required by the designer.
        InitializeComponent()
        Me.MdiParent = ParentFrm

        ''Add any initialization after the InitializeComponent() call.

        ACYearArray = AcYear.Split("-"c)

        _AcYear = AcYear


        '' Get the Serial No of the Drive C [primary drive]
        _DSerial = DriveInformation.GetDriveSerialNumber("C"c)

        _UserID = UserID
        _coid = CompanyID

        '' Flag Edit Mode for Loaded Entries.
        LOADED_FROM_LEDGER = False

        CAL_CHQ_AMT_FRM_PAY = False

        garretra_clearingdate = "26/05/1979"
        garretra_slipno = ""
        garretra_tallied = "0"

        garretra_clearingdate1 = "26/05/1979"
        garretra_slipno1 = ""
        garretra_tallied1 = "0"

        '' Bill Info

        lbl_binf_broker.Text = ""
        lbl_binf_delto.Text = ""
        lbl_binf_remarks.Text = ""

        EvaluatEv = New ComputeExpressions

        ShowBillInf(False, 0)

        '' UNCHANGED VARIABLES
        DTBLE_ADDLESS = New DataTable
        DTBLE_RECENT_BILL_PAY = New DataTable


        '' CHANGED
        DTBLE_PAYMENTS = New DataTable
        DTABLE_BILLS = New DataTable
        TABLE_NARATIONS = New DataTable
        DTBLE_ACMASTER = New DataTable
        DTBLE_COMPANY = New DataTable
        ALIST_BILLS = New ArrayList

        validator = New Validators.verify()
        '' Initailize

        _ComnFnc = New Common.comfunc
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)

        ' The connection stays open after the constructor; the option reads below and every
        ' Services call in ShowForNew and GetRemarks pass it in.
        conn.Open()

        '' check for calculate cheque amount
        Using Option1 = New GetOption(_coid, _AcYear, conn, "defaultsas")
            ' Only the option string "1" turns on automatic cheque amount calculation; any other
            ' value leaves it off.
            If Option1.CO_ENBL_AUTO_CHQ_AMT_PAY = "1" Then
                CAL_CHQ_AMT_FRM_PAY = True
            Else
                CAL_CHQ_AMT_FRM_PAY = False
            End If
        End Using


        '' Show Group of the Recieve Account details
        ShowRgSubList(False, 0)


        ' Builds a numeric format with one zero per decimal place: for 2 decimals, Space gives two
        ' blanks and Replace turns them into "00", giving "0.00".
        COMPANY_DESIMALS_FORMAT = "0." + Strings.Replace(Strings.Space(Services.GetCoDesimalsUsed(CompanyID, conn)), " ", "0", 1)

    End Sub

    Public Sub ShowForNew(ByVal mnuType As Integer, ByVal mnuAcTransID As Integer, ByVal mnuAcName As String, _
                    ByVal mnuName As String)

        _mnuType = mnuType
        _mnuAcTransID = mnuAcTransID
        _mnuName = mnuName
        _mnuAcName = mnuAcName
        '' Set the Edit mode as false new entry

        EditMode = False
        Me.Text = "New Payment Vouchers of " + _mnuName
        ShowPartyChangeWind(False)

        vnoLeave()

        '' Align Controls
        AlignCtrls()

        txt_mainac.Text = _mnuAcName

        ' The account's transaction ID is kept in Tag so later code can read it beside the
        ' displayed name.
        txt_mainac.Tag = _mnuAcTransID

        SetAcBalance()

        DTBLE_ACMASTER = Services.GetAccountMaster(_mnuAcTransID, _coid, conn).Tables(0)
        DTBLE_COMPANY = Services.GetCompany(_coid, False, conn).Tables(0)

        txt_Slip.Text = GenerateSlipNo()

        DateMaskedTextBox2.Text = Format(Now.Date, "dd/MM/yyyy")

        InitializeGrd()


        RefreshAddLess()

        GetRemarks()

        LoadAddLessDesc(False)

        SetDataTable()

        ManagePreNextButns()

        Me.Show()

        txt_Slip.Focus()
        txt_Slip.SelectAll()

        '' Options Settings -this Voucher - Seting2
        Using Option1 = New GetOption(_coid, _AcYear, conn, "defaultsas")
            ' When this option is "1" the main account can be edited and takes focus; otherwise it
            ' is locked, skipped by Tab, and the date box takes focus, replacing the slip focus
            ' set above.
            If Option1.CO_PAY_MNU_AC_EDT = "1" Then
                txt_mainac.ReadOnly = False
                txt_mainac.TabStop = True
                txt_mainac.Focus()
            Else
                txt_mainac.ReadOnly = True
                txt_mainac.TabStop = False
                DateMaskedTextBox2.Focus()
            End If
        End Using

    End Sub

    Private Sub GetRemarks()
        Dim Rmrks As String

        ' Starting with a pipe puts a leading separator in the combo list; with no stored remarks
        ' the list ends up empty.
        Rmrks = "|"

        Dim RemarksDT As New DataTable
        Dim Row As DataRow

        Try
            '' Remarks
            '' Clear the Previous remarks table
            flx_main.Cols(fcolMain.remarks).ComboList = ""

            '' Get New Payment Recepits Remarks
            RemarksDT = Services.ExecuteQuery("SELECT DISTINCT recdtrn.`Remarks` FROM recdtrn WHERE recdtrn.`mnuType`=" + CStr(_mnuType), conn).Tables(0)

            For Each Row In RemarksDT.Rows
                ' Remarks are trimmed and uppercased, so rows "cash " and "Chq" build
                ' "|CASH|CHQ|".
                Rmrks &= Row.Item("Remarks").ToString.Trim().ToUpper & "|"
            Next

            ' Mid drops the trailing pipe, leaving "|CASH|CHQ" for the example above; with no
            ' rows, "|" becomes an empty string.
            flx_main.Cols(fcolMain.remarks).ComboList = Mid(Rmrks, 1, Rmrks.Length - 1)
        Catch ex As Exception
            ' Errors are only reported; the remarks column stays with the empty list set at the
            ' start of the Try.
            Exceptions(ex.Message, "GetRemarks")
        End Try

    End Sub

End Class
