' Sets up and shows a receipt-voucher entry form. The constructor resets the per-voucher state and
' builds the working tables and helper objects. It also opens one MySQL connection, and every
' later query in this code reuses it. ShowForNew fills the header for the chosen account, runs the
' setup routines in order, shows the form and picks the focused control from a company option.
' Errors in these routines are caught and reported through Exceptions as a message box, not raised
' to the caller.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1Input
Imports Infragistics.Win
Imports ExpressionEv
Imports sysmanage

Imports GARRETRA.Common

Imports GARRETRA.Listers.lister
Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports a caught error in a message box with the application title, naming the routine that
    ''' failed and the error text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + Microsoft.VisualBasic.vbCrLf + "Please contact the Software Vendor to inform about this exception." + Microsoft.VisualBasic.vbCrLf + "Sorry for the inconvenience." + Microsoft.VisualBasic.vbCrLf + Microsoft.VisualBasic.vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + Microsoft.VisualBasic.vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    Public Sub New(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer)
        Me.InitializeComponent()
        _JRNLID = 0
        MdiParent = ParentFrm
        Dim Arr() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        _DSerial = DriveInformation.GetDriveSerialNumber("C"c)
        _UserID = UserID
        _coid = CompanyID
        LOADED_FROM_LEDGER = False
        PostVoucherDateLedger = False
        garretra_clearingdate = "26/05/1979"
        _garretraSlipNo = ""
        garretra_tallied = "0"
        garretra_clearingdate1 = "26/05/1979"
        _garretraSlipNoSecond = ""
        garretra_tallied1 = "0"
        EvaluatEv = New ComputeExpressions()
        DTBLE_ADDLESS = New DataTable()
        DTBLE_RECENT_BILL_REC = New DataTable()
        DTBLE_RECEIPTS = New DataTable()
        DTABLE_BILLS = New DataTable()
        TABLE_NARATIONS = New DataTable()
        DTBLE_ACMASTER = New DataTable()
        DTBLE_COMPANY = New DataTable()
        ALIST_BILLS = New ArrayList
        validator = New GARRETRA.Validators.verify
        _ComnFnc = New comfunc
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        ' This connection stays open for the life of the form. ShowForNew, SetBankAcNo and
        ' SetAcBalance all pass it to Services.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' Builds the number format from the company's decimal count. For 2 decimals, Space(2)
        ' gives two spaces, which become "00", so the format is "0.00". With 0 decimals the result
        ' is "0." only.
        COMPANY_DESIMALS_FORMAT = "0." + Replace(Space(Services.GetCoDesimalsUsed(CompanyID, conn)), " ", "0")


    End Sub

    Public Sub ShowForNew(ByVal mnuType As Integer, ByVal mnuAcTransID As Integer, ByVal mnuAcName As String, ByVal mnuName As String)
        _mnuType = mnuType
        _mnuAcTransID = mnuAcTransID
        _mnuName = mnuName
        _mnuAcName = mnuAcName
        EditMode = False
        Me.Text = "New Receipt Vouchers of " + _mnuName
        txt_mainac.Text = _mnuAcName
        ' The Tag holds the account ID. SetBankAcNo and SetAcBalance read it with Val, so it must
        ' be set before either runs.
        txt_mainac.Tag = _mnuAcTransID
        SetBankAcNo()
        SetAcBalance()
        ' Puts the voucher-number box into its grey "For Edit" placeholder state for a new
        ' voucher.
        vnoLeave()
        DTBLE_ACMASTER = Services.GetAccountMaster(_mnuAcTransID, _coid, conn).Tables(0)
        DTBLE_COMPANY = Services.GetCompany(_coid, False, conn).Tables(0)
        txt_Slip.Text = GenerateSlipNo()
        DateMaskedBox.Text = Format(Now.Date, "dd/MM/yyyy")
        ShowPartyChangeWind(False)
        ShowAccountInf(False, 0)
        AlignCtrls()
        RefreshAddLess()
        InitializeGrd()
        SetDataTable()
        LoadAddLessDesc(False)
        ManagePreNextButns()
        ' The form is shown before any Focus call because focus only takes effect on visible
        ' controls.
        Me.Show()
        txt_Slip.Focus()
        txt_Slip.SelectAll()
        Using OPT As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
            ' When the option is "1", the main account can be edited and takes focus. Otherwise it
            ' is locked and focus goes to the date. Either way this replaces the focus just given
            ' to txt_Slip.
            If OPT.CO_REC_MNU_AC_EDT = "1" Then
                txt_mainac.ReadOnly = False
                txt_mainac.TabStop = True
                txt_mainac.Focus()
            Else
                txt_mainac.ReadOnly = True
                txt_mainac.TabStop = False
                DateMaskedBox.Focus()
            End If
        End Using

    End Sub


    Private Sub SetBankAcNo()
        Dim dtble_acid As New DataTable
        Try
            ' Only accounts whose shown name contains BANK, in any case, look up a number. It
            ' comes from the row with BillID -100, and a null value becomes an empty string.
            If txt_mainac.Text.ToUpper.Contains("BANK") Then
                dtble_acid = Services.ExecuteQuery("SELECT IFNULL(rpbills,'') AS BNK_AC_NO FROM GARRETRA WHERE AcTrnasID=" & Val(txt_mainac.Tag) & " AND CompanyID=" & _coid & " AND BillID=-100;", conn).Tables(0)
                If dtble_acid.Rows.Count > 0 Then
                    ' If several rows match, the last one read is what stays in the box.
                    For Each drow As DataRow In dtble_acid.Rows
                        txt_acno.Text = drow("BNK_AC_NO")
                    Next
                Else
                    txt_acno.Clear()
                End If
            Else
                txt_acno.Clear()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetBankAcNo")
        Finally
            dtble_acid.Dispose()
        End Try
    End Sub
    Private Sub SetAcBalance()
        Dim dtble_acid As New DataTable
        Try
            Dim SQL As String
            If Val(txt_mainac.Tag) > 0 Then
                ' The balance is total debits minus total credits over every row of this account
                ' in the company. For example, Dr 500 and Cr 200 give 300, shown as "300.00" with
                ' two decimals.
                SQL = "SELECT (ifnull(sum(garretra.DrAmount), 0) - ifnull(sum(garretra.CrAmount), 0)) AS balance FROM garretra WHERE garretra.AcTrnasID = " & Val(txt_mainac.Tag) & " and garretra.`CompanyID`=" & _coid & ";"
                dtble_acid = Services.ExecuteQuery(SQL, conn).Tables(0)
                If dtble_acid.Rows.Count > 0 Then
                    For Each drow As DataRow In dtble_acid.Rows
                        txt_bal.Text = Format(Val(drow("balance")), COMPANY_DESIMALS_FORMAT)
                    Next
                Else
                    txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
                End If
            Else
                ' A Tag that is zero or not numeric gives a zero balance without querying.
                txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAcBalance")
        Finally
            dtble_acid.Dispose()
        End Try

    End Sub

    Private Sub vnoEnter()
        Try
            txt_vno.ForeColor = Color.Black
            ' Compares after trimming and ignoring case, then clears the placeholder so the user
            ' types a fresh number.
            If txt_vno.Text.Trim.ToUpper = "For Edit".ToUpper Then
                txt_vno.Text = ""
            ElseIf IsNumeric(txt_vno.Text) = True Then
                txt_vno.SelectAll()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "vnoEnter")
        End Try
    End Sub
    Private Sub vnoLeave()
        Try
            ' Any non-numeric text, including empty, goes back to the placeholder. vnoEnter clears
            ' it again on the next entry.
            If IsNumeric(txt_vno.Text) = False Then
                txt_vno.ForeColor = Color.Gray
                txt_vno.Text = "For Edit"
            Else
                txt_vno.ForeColor = Color.Black
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "vnoLeave")
        End Try
    End Sub
End Class
