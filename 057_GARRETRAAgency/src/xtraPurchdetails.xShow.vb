' Builds the agency purchase detail form. The constructor creates the helper objects and opens one
' MySQL connection, and every later config and service call shares that connection. xShow stores
' the company, user, menu and year, reads config tags and calls SetCtrls to reset the controls. It
' then either shows a blank entry or loads an existing bill by id. CloseMe is the single teardown
' path for every failure, releasing reservations and then the services, connection and form.
Imports System.IO.File
Imports System.IO.FileAttributes
Imports DevExpress.XtraEditors

Imports GARRETRA.Listers
Imports GARRETRA.Listers.Product
Imports GARRETRA.Core
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports ExpressionEv
Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    Private _PARTYWISE_ITEMS As ProductManageMode = ProductManageMode._None

    Private BILL_MOVE_SELECTED_ACTION As String = ""

#Region "Custom Added Lines"
    ''' <summary>
    ''' Holds today's date without a time part, taken when the form is constructed.
    ''' </summary>
    Private _DUEDT As Date = Now.Date
#End Region


    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        _CONFIG = New ConfigReader
        _COMN_SAVER = New DataSaver
        _COMNFUNC = New comfunc
        _Messaging = New GARRETRA.Messaging.ManageMessages()
        EvaluatEv = New ComputeExpressions
        _Validator = New GARRETRA.Validators.verify
        ' The Fetch object built for databaseName supplies the connection string, so _Services
        ' must exist before _CONN is created.
        _Services = New RaldaDor.Services.Fetch(databaseName)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' If the connection cannot open, the form cleans up from inside the constructor, and
        ' xShow then does nothing.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[New]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reservations are released through _Services and _CONN, so they must come before _Services is
    ''' disposed and before Finally closes the connection. Any exception skips the rest of the
    ''' cleanup, but Finally still disposes the services, closes the connection and disposes the form.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me._CONFIG = Nothing
            ' Both reservations are keyed by the form's Tag and by _DSERIAL, the drive serial that
            ' SetCtrls reads.
            Me._Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(CInt(Tag), _DSERIAL, _MENUTYPE, _CONN)
            Me._COMN_SAVER = Nothing
            ' DTBLE_ADDLESS is created in SetCtrls, which has not run when the connection fails.
            If Me.DTBLE_ADDLESS IsNot Nothing Then Me.DTBLE_ADDLESS.Dispose()
            Me._Services.Dispose()
            Me._Validator = Nothing
            Me._Services = Nothing
            Me._Messaging = Nothing
            ' The Finally block checks IsDisposed, so the form is disposed only once whether or
            ' not this line was reached.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            XtraMessageBox.Show("[CloseMe]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(Me._Services) = False Then
                Me._Services.Dispose()
                Me._Services = Nothing
            End If
            If IsNothing(_CONN) = False Then
                ' A State other than 0 (Closed) means the connection is open or broken, so it is
                ' closed here.
                If _CONN.State <> 0 Then
                    _CONN.Close()
                End If
            End If
            If Not Me.IsDisposed Then
                Me.Dispose(True)
            End If
        End Try
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal menutype As Integer, ByVal acyear As String, Optional ByVal billid As Integer = 0)
        ' Covers a constructor that could not open the connection and already ran CloseMe.
        If IsDisposed Then Exit Sub
        MdiParent = parant
        _COMPANYID = companyid
        _USERID = userid
        _MENUTYPE = menutype
        _ACYEAR = acyear
        NET_AMOUNT = 0.0
        ACTUAL_NET_AMOUNT = 0.0
        COMPANY_DESIMALS_FORMAT = "0.00"
        ' Val turns missing or non-numeric tag text into 0 before CInt, so a bad tag yields 0
        ' rather than an exception.
        _EPTID = CInt(Val(_CONFIG.GetTagValue(ConfigTags.ENTRYPAD_FOR_CASH_BANK_OTHER_LEDGERS, _CONN, 0)))
        _TOTDAYS = CInt(Val(_CONFIG.GetTagValue(ConfigTags.SALES_DAYS, _CONN, 0)))
        Text = "Agency Purchase - Detail"
        Call SetCtrls()
        ' If SetEntryPad returns False, the form is closed without ever being shown.
        If SetEntryPad() = True Then
            If billid = 0 Then
                Show()
                Call AutoGenerations()
                ' SetCtrls sets REPEAT_PARTY_ACCOUNT to False, so this branch runs only when
                ' SetEntryPad or AutoGenerations turns it back on.
                If REPEAT_PARTY_ACCOUNT = True Then
                    Call SetLastBillParty()
                    TXT_SUPPLIER.SelectAll()
                    TXT_SUPPLIER.Focus()
                End If
            Else
                'For EDIT
                TXT_BILNO.Tag = billid
                If PrepareToLoadBill() = True Then
                    Call Show()
                    Call AlignGrdCols()
                Else
                    Call CloseMe()
                End If
            End If
        Else
            Call CloseMe()
        End If

    End Sub

    Private Sub SetCtrls()
        Try
            TXT_SLIPNO.Text = "0"
            btnNew.Enabled = False
            REPEAT_PARTY_ACCOUNT = False
            ' The C drive serial ties voucher and edit-mode reservations to this machine.
            _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            GENERATEDBILL = ""
            DTBLE_ADDLESS = New DataTable
            _BCKCOLOR = Color.LightSkyBlue
            _EDITMODE = False
            ROUNDOFF_NET_AMT = False
            ' Builds one zero per company decimal. For example, 3 decimals gives Space(3), which
            ' becomes "000" and then "0.000".
            COMPANY_DESIMALS_FORMAT = "0." & Strings.Replace(Space(_Services.GetCoDesimalsUsed(_COMPANYID, _CONN)), " ", "0")
            TXT_SUPPLIER.Tag = 0
            LAYOUT_ITM_SUPP.Tag = 0
            TXT_CUSTOMER.Tag = 0
            TXT_BIL_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            txtLRDt.Value = Now.Date.ToString("dd/MM/yyyy")
            If _CONFIG.GetTagValue(ConfigTags.SHOW_VHNO_IN_BILL, _CONN, 0) = "1" Then
                layCtrlItm_Vhno.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                layCtrlItm_Vhno.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            ' Each tag string is converted to Boolean, so "0" disables and any other number
            ' enables. Non-numeric text throws, and the Catch below then skips the remaining
            ' setup.
            txtLRNo.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_LRNO_IN_BILL, _CONN, 0)
            txtLRDt.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_LRDT_IN_BILL, _CONN, 0)
            cmbTransp.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_TRANSPORTER_IN_BILL, _CONN, 0)
            txtCases.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_CASES_IN_BILL, _CONN, 0)
            cmbItems.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_ITEMS_IN_BILL, _CONN, 0)
            txtDest.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_DESTINATION_IN_BILL, _CONN, 0)
            CMBTerms.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_TERMCONDITION_IN_BILL, _CONN, 0) 'TERMCONDITION
            txtRemarks.Enabled = _CONFIG.GetTagValue(ConfigTags.SHOW_REMARKS_IN_BILL, _CONN, 0)
            ' Compares the tag string numerically with 1. One tag controls both the dhara and
            ' sales-days fields.
            If _CONFIG.GetTagValue(ConfigTags.APPLY_PARTY_WISE_ROUND_OFF, _CONN, 0) = 1 Then
                TXT_DHARA.Enabled = True
                TXT_SDAYS.Enabled = True
            Else
                TXT_DHARA.Enabled = False
                TXT_SDAYS.Enabled = False
            End If
            ' These run last, so any earlier exception leaves them undone. The Catch only shows a
            ' message, and xShow still goes on to SetEntryPad.
            InitializeObjects()
            Call SetTransport()
            LoadAddLess()

        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
