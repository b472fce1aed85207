' Sets up the payment voucher form and opens it for entering a new voucher. The constructor stores
' the company, year and user context, creates the working tables and helper objects, opens a MySQL
' connection held by the form, and reads company options. ShowForNew then uses that connection to
' load the menu account, its master and company rows, a slip number and the grid before showing
' the form. Where focus lands at the end depends on whether the company allows the menu account to
' be edited.
Imports MySql.Data.MySqlClient

Partial Public Class PaymentVoucherForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Shows a warning box that puts the caller's location text in brackets and the error message
  ''' after it, titled with the application title.
  ''' </summary>
  Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
    System.Windows.Forms.MessageBox.Show("An exception was encountered." & ControlChars.CrLf & _
        "Please contact the Software Vendor to inform about this exception." & ControlChars.CrLf & _
        "Sorry for the inconvenience." & ControlChars.CrLf & ControlChars.CrLf & _
        "Exception Description: [ " & ErrGeneratedIN & " ]" & ControlChars.CrLf & _
        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

  End Sub

  Public Sub New(ByVal ParentFrm As System.Windows.Forms.Form, _
  ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.MdiParent = ParentFrm
    Dim arrdate() As String = AcYear.Split("-"c)
    _AcYear = AcYear
    _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
    _UserID = UserID
    _coid = CompanyID
    LOADED_FROM_LEDGER = False
    CAL_CHQ_AMT_FRM_PAY = False
    garretra_clearingdate = "26/05/1979"
    garretra_slipno = ""
    garretra_tallied = "0"
    garretra_clearingdate1 = "26/05/1979"
    garretra_slipno1 = ""
    garretra_tallied1 = "0"
    lbl_binf_broker.Text = ""
    lbl_binf_delto.Text = ""
    lbl_binf_remarks.Text = ""
    EvaluatEv = New ExpressionEv.ComputeExpressions

    ShowBillInf(False, 0)
    DTBLE_ADDLESS = New DataTable
    DTBLE_RECENT_BILL_PAY = New DataTable
    DTBLE_PAYMENTS = New DataTable
    DTABLE_BILLS = New DataTable
    TABLE_NARATIONS = New DataTable
    DTBLE_ACMASTER = New DataTable
    DTBLE_COMPANY = New DataTable
    ALIST_BILLS = New ArrayList
    validator = New GARRETRA.Validators.verify
    _ComnFnc = New GARRETRA.Common.comfunc
    Services = New RaldaDor.Services.Fetch(DatabaseName)
    conn = New MySqlConnection(Services.GetConnectionString)
    ' The connection opened here is passed to the option and service calls below and in
    ' ShowForNew, so it must be open before ShowForNew runs.
    conn.Open()
        Using g_option As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas") 'for transaction
            ' Only the exact string "1" turns on automatic cheque amount calculation; any other
            ' value leaves it False.
            If g_option.CO_ENBL_AUTO_CHQ_AMT_PAY = "1" Then
                CAL_CHQ_AMT_FRM_PAY = True
            Else
                CAL_CHQ_AMT_FRM_PAY = False
            End If
        End Using
    ShowRgSubList(False, 0)
    'FILL THE COMPANY DESIMALS FORMAT
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(CompanyID, conn)), " ", "0")

  End Sub

  ''' <summary>
  ''' Stores the menu values, clears edit mode, fills the account, balance, slip and date fields,
  ''' and prepares the grid before the form is shown.
  ''' </summary>
  Public Sub ShowForNew(ByVal mnuType As Integer, ByVal mnuAcTransID As Integer, ByVal mnuAcName As String, ByVal mnuName As String)
    _mnuType = mnuType
    _mnuAcTransID = mnuAcTransID
    _mnuName = mnuName
    _mnuAcName = mnuAcName
    EditMode = False
    Me.Text = "New Payment Vouchers of " & _mnuName
    ShowPartyChangeWind(False)
    Call vnoLeave()
    AlignCtrls()
    txt_mainac.Text = _mnuAcName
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
    ' The form is shown before any Focus calls because a control on a hidden form cannot take
    ' focus.
    Me.Show()
    txt_Slip.Focus()
    txt_Slip.SelectAll()

        Using g_option As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
            ' This focus choice replaces the slip box focus set just above: an editable account
            ' box takes focus, while a locked one leaves the tab order and focus goes to the date.
            If g_option.CO_PAY_MNU_AC_EDT = "1" Then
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

End Class
