' Runs a modal print dialog that collects the printer, copies, report layout, print option and
' whether to preview or print or cancel. The caller builds it with a print model, calls ShowMeNow,
' and reads the read-only properties once ShowDialog returns. ShowMeNow opens or borrows a MySQL
' connection, restores copies saved for the model, and fills the layout list and option group
' through comfunc. Every button goes through SetObjectModels, which saves settings, fills the
' result fields and closes the form. Closing releases the helpers and closes the connection only
' if the dialog opened it.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports GARRETRA.Common.Enumerations
Public Class printddialogfrm

    Private _PrinterName As String
    Private _Copies As Integer
    Private _LayOut As String
    Private _Preview As Boolean
    Private _Cancelled As Boolean
    Dim _PRINT_MODEL As PRINTMODEL
    Dim _MenuType As Integer
    Dim _CompanyID As Integer
    Dim _OPTIONINDEX As PRINTOPTION
    Dim Services As RaldaDor.Services.Fetch 'dataaccess
    Dim _COMNFUNC As GARRETRA.Common.comfunc
    Dim CONN As MySqlConnection
    Dim _SHOWOPTIONS As Boolean
    ''' <summary>
    ''' Set only when ShowMeNow opens its own connection, so CloseMe never closes a connection the
    ''' caller passed in.
    ''' </summary>
    Dim _OwnsConn As Boolean

    Private _appOption As Options.GetOption
    Dim _PartyInvoiceLayout As String

    Public Sub New(pPRINT_MODEL As PRINTMODEL, Optional PartyInvoiceLayout As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMNFUNC = New GARRETRA.Common.comfunc
        ' The connection is built here but not opened; ShowMeNow opens it only when the caller
        ' supplies none.
        Services = New RaldaDor.Services.Fetch("defaultsas")
        CONN = New MySqlConnection(Services.GetConnectionString)
        _SHOWOPTIONS = False
        _PRINT_MODEL = pPRINT_MODEL
        ' Holds the default printer until a button is pressed; SetObjectModels then sets it to an
        ' empty string.
        _PrinterName = GetDefaultPrinter()
        _Copies = 1
        ' -1 is stored in the enum field to mean no print option was chosen.
        _OPTIONINDEX = -1
        _LayOut = ""
        _Preview = False
        ' Starts as True, so closing the window without a button reports the dialog as cancelled.
        _Cancelled = True
        _MenuType = 0
        _CompanyID = 0
        _PartyInvoiceLayout = PartyInvoiceLayout
    End Sub
#Region "General Functions"


    Public ReadOnly Property PrinterName() As String
        Get
            Return _PrinterName
        End Get
    End Property


    Public ReadOnly Property Copies() As Integer
        Get
            Return _Copies
        End Get
    End Property


    Public ReadOnly Property ReportLayOut() As String
        Get
            Return _LayOut
        End Get
    End Property

    Public ReadOnly Property PrintPreview() As Boolean
        Get
            Return _Preview
        End Get
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return _Cancelled
        End Get

    End Property

    Public ReadOnly Property PrintOptionIndex() As PRINTOPTION
        Get
            Return _OPTIONINDEX
        End Get
    End Property

    ''' <summary>
    ''' Blocks until the dialog closes because it ends with ShowDialog; acYear is used only to load
    ''' the company options.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal MenuType As Integer, ByVal CompanyID As Integer,
                         ByVal acYear As String, Optional ByVal mysqlconn As MySqlConnection = Nothing)
        Text = "Print"
        If IsNothing(mysqlconn) Then
            CONN.Open()
            _OwnsConn = True
        Else
            ' The caller's connection replaces the one made in the constructor, which stays
            ' unopened and is not closed by CloseMe.
            CONN = mysqlconn
        End If
        _MenuType = MenuType
        _CompanyID = CompanyID
        _appOption = New Options.GetOption(CompanyID, acYear, CONN, "defaultsas")
        SPIN_TAKA_COLMS.Enabled = False
        ' Restores the copies saved for this model; only the milk chalan model enables and
        ' restores the column spinner.
        Select Case _PRINT_MODEL
            Case PRINTMODEL.MILKCHALAN
                SPIN_TAKA_COLMS.EditValue = My.Settings.MILCHALAN_COLUMNS
                SEDIT_COPIES.Value = My.Settings.MCHALN_COPIES
                SPIN_TAKA_COLMS.Enabled = True
            Case PRINTMODEL.INVOICE
                SEDIT_COPIES.Value = My.Settings.SBILL_COPIES
            Case PRINTMODEL.JOBCARD
                SEDIT_COPIES.Value = My.Settings.JOB_COPIES
            Case Else

        End Select

        ' Menu types 301 to 399 and 401 to 499 enable the option group; for example 350 enables
        ' it, while 300 or 400 disable it.
        Select Case _MenuType
            Case 301 To 399, 401 To 499
                rbPrntOptns.Enabled = True
                _SHOWOPTIONS = True
            Case Else
                rbPrntOptns.Enabled = False
                _SHOWOPTIONS = False
        End Select
        ' _OPTIONINDEX is still -1 here, so this first load is not tied to a chosen option; the
        ' party layout is passed only on this call.
        _COMNFUNC.LoadRepxLayouts(cmbLayout, rbPrntOptns, _PRINT_MODEL, _MenuType, _CompanyID, CONN, _OPTIONINDEX, _PartyInvoiceLayout, True, False)

        ' When CO_SHOW_PRINT_DLG is 1, LayoutControlItem1 is hidden and SetObjectModels later
        ' reports copies as -1.
        If Val(_appOption.CO_SHOW_PRINT_DLG) = 1 Then
            LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Else
            LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            SEDIT_COPIES.SelectAll()
            SEDIT_COPIES.Focus()
        End If
        ShowDialog(parant)
    End Sub
#End Region
    Private Sub printddialogfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CloseMe()
    End Sub
    Private Sub CloseMe()
        Try
            _appOption = Nothing
            Services = Nothing
            _COMNFUNC = Nothing
        Catch ex As Exception

        Finally
            ' Guarded by _OwnsConn so a borrowed connection stays open for its owner.
            If Not IsNothing(CONN) AndAlso _OwnsConn Then
                If CONN.State <> ConnectionState.Closed Then
                    CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Esc, P and V without Ctrl or Shift act as Cancel, Print and Preview; Ctrl with 1, 2 or 3
    ''' picks the matching print option.
    ''' </summary>
    Private Sub printddialogfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.Escape Then
            btnCancel.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.P Then
            btnPrint.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.V Then
            btnPreview.PerformClick()
        End If

        If e.Control = True And e.Shift = False Then
            If e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then
                rbPrntOptns.SelectedIndex = 0
            ElseIf e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2 Then
                rbPrntOptns.SelectedIndex = 1
            ElseIf e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3 Then
                rbPrntOptns.SelectedIndex = 2
            End If
        End If
    End Sub
    Private Function GetDefaultPrinter() As String
        Dim pp As String = ""
        Dim pd As New System.Drawing.Printing.PrinterSettings
        Try
            pp = pd.PrinterName
            ' PrinterSettings reports this text when no default printer exists, and it is turned
            ' into an empty name.
            If pp.ToUpper = "DEFAULT PRINTER IS NOT SET." Then
                pp = ""
            End If
        Catch ex As Exception
            MessageBox.Show("[GetDefaultPrinter]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            pd = Nothing
        End Try
        Return pp
    End Function
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Each button passes its control Name, which SetObjectModels uses to pick the action.
        SetObjectModels(sender.name)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        SetObjectModels(sender.name)
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        SetObjectModels(sender.name)
    End Sub
    ''' <summary>
    ''' Settings are saved before the button is checked, so Cancel also stores the copies and
    ''' columns. Results are then set, and Preview or Print also stores the default layout. Preview
    ''' therefore ends with Cancelled False and Preview True, Print with both False, and Cancel with
    ''' Cancelled True.
    ''' </summary>
    Private Sub SetObjectModels(ByVal btnName As String)
        Try
            Select Case _PRINT_MODEL
                Case PRINTMODEL.MILKCHALAN
                    My.Settings.MILCHALAN_COLUMNS = Convert.ToInt32(SPIN_TAKA_COLMS.Value)
                    My.Settings.MCHALN_COPIES = Convert.ToInt32(SEDIT_COPIES.Value)
                    My.Settings.Save()
                Case PRINTMODEL.INVOICE
                    My.Settings.SBILL_COPIES = Convert.ToInt32(SEDIT_COPIES.Value)
                    My.Settings.Save()
                Case PRINTMODEL.JOBCARD
                    My.Settings.JOB_COPIES = Convert.ToInt32(SEDIT_COPIES.Value)
                    My.Settings.Save()
                Case Else
            End Select
            _PrinterName = ""
            ' A value of 1 turns off the copies choice and returns -1; otherwise the spinner value
            ' is used, for example 2 gives Copies 2.
            If Val(_appOption.CO_SHOW_PRINT_DLG) = 1 Then
                _Copies = -1
            Else
                _Copies = Convert.ToInt32(SEDIT_COPIES.Value)
            End If

            _LayOut = cmbLayout.Text
            _Preview = False
            _Cancelled = False
            _LayOut = cmbLayout.Text
            ' Radio positions 0, 1 and 2 map to bank slip, voucher and cheque; when options are
            ' hidden the index goes back to -1.
            If _SHOWOPTIONS Then
                Select Case rbPrntOptns.SelectedIndex
                    Case 0
                        _OPTIONINDEX = PRINTOPTION.BANKSLIP_116MM
                    Case 1
                        _OPTIONINDEX = PRINTOPTION.VOUCHER
                    Case 2
                        _OPTIONINDEX = PRINTOPTION.CHEQUE
                End Select
            Else
                _OPTIONINDEX = -1
            End If
            Select Case btnName.ToUpper
                Case "BTNPREVIEW"
                    ' Stores the chosen layout and option index, or -1 if options are hidden, as
                    ' the default for this menu type and company.
                    _COMNFUNC.SetDefaultPrintFormat(_MenuType, _CompanyID, cmbLayout.Text, CONN, "WIN", IIf(_SHOWOPTIONS, rbPrntOptns.SelectedIndex, -1))
                    _Preview = True
                Case "BTNPRINT"
                    _COMNFUNC.SetDefaultPrintFormat(_MenuType, _CompanyID, cmbLayout.Text, CONN, "WIN", IIf(_SHOWOPTIONS, rbPrntOptns.SelectedIndex, -1))
                Case "BTNCANCEL"
                    _Cancelled = True
            End Select

            ' Closing raises FormClosed and then CloseMe. If an exception occurs first, the dialog
            ' stays open with the fields only partly updated.
            Close()
        Catch ex As Exception
            MessageBox.Show("[SetObjectModels]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub spinCopies_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.Enter Then
            btnPrint.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the layout list to match the newly selected option; no party layout is passed on
    ''' these reloads.
    ''' </summary>
    Private Sub rbPrntOptns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbPrntOptns.SelectedIndexChanged
        Select Case rbPrntOptns.SelectedIndex
            Case 0
                _COMNFUNC.LoadRepxLayouts(cmbLayout, rbPrntOptns, _PRINT_MODEL, _MenuType, _CompanyID, CONN, PRINTOPTION.BANKSLIP_116MM, "", True, False)
            Case 1
                _COMNFUNC.LoadRepxLayouts(cmbLayout, rbPrntOptns, _PRINT_MODEL, _MenuType, _CompanyID, CONN, PRINTOPTION.VOUCHER, "", True, False)
            Case 2
                _COMNFUNC.LoadRepxLayouts(cmbLayout, rbPrntOptns, _PRINT_MODEL, _MenuType, _CompanyID, CONN, PRINTOPTION.CHEQUE, "", True, False)
        End Select

    End Sub
    Private Sub SEDIT_COPIES_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SEDIT_COPIES.KeyPress
        ' Enter in the copies box acts like the Print button.
        If Asc(e.KeyChar) = Keys.Return Then
            btnPrint.PerformClick()
        End If
    End Sub
    Private Sub cmbLayout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbLayout.KeyPress
        ' Enter in the layout box moves focus to the copies box and selects its text, ready for
        ' typing.
        If Asc(e.KeyChar) = Keys.Return Then
            SEDIT_COPIES.SelectAll()
            SEDIT_COPIES.Focus()
        End If
    End Sub
End Class
