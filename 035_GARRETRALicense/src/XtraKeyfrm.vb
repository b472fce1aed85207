' Decides whether the application may run under its license, either silently or by showing an
' activation dialog. XShow is the entry point. It loads company details, then either validates the
' stored license through ValidateKey or prepares the dialog. How the dialog is set up depends on
' whether a license record exists, whether this machine is the server, and whether IsFixed finds
' the conature flag. The user then starts a demo, extends, or applies a key through the buttons or
' F7/F8/F9, and those handlers set _VALIDATED and close the form. XShow returns that flag once
' ShowDialog returns. Every query uses one MySqlConnection, which is either supplied by the caller
' or opened here, and CloseMe closes it only when the form opened it.
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports System.Management
Imports System.Data.OleDb
Imports RaldaDor.Services
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient

Public Class XtraKeyfrm

    ''' <summary>
    ''' Result handed back by XShow; it stays False unless ValidateKey succeeds or a button handler
    ''' succeeds before closing.
    ''' </summary>
    Private _VALIDATED As Boolean

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Shared by every Licx, Fetch and AppTracking call in the form.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Crypt As Crypto
    Private _Hardware As HardwareInfo
    Private _licx As Licx
    Private _WebService As WebService
    ''' <summary>
    ''' Holds the process-wide DevExpress default font from before the constructor replaced it, so
    ''' CloseMe can put it back.
    ''' </summary>
    Private defaltFont As Font
    Private _KeyPass1 As String = "<KEY_PASS>"
    ''' <summary>
    ''' True only when the constructor opened _CONN itself; CloseMe checks it so a connection passed
    ''' in by the caller is left open.
    ''' </summary>
    Private new_conn_generated As Boolean

    Sub New(Optional ByVal mysql_conn As MySqlConnection = Nothing)
        InitializeComponent()
        defaltFont = AppearanceObject.DefaultFont
        ' AppearanceObject.DefaultFont is shared, so this font applies to all DevExpress controls
        ' created until CloseMe restores defaltFont.
        AppearanceObject.DefaultFont = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        _licx = New Licx
        _Services = New Fetch("defaultsas")
        _Crypt = New Crypto
        _Hardware = New HardwareInfo
        _WebService = New WebService

        If IsNothing(mysql_conn) Then
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
            ' Makes defaultsas the current database for every later call on this owned connection.
            _CONN.ChangeDatabase("defaultsas")
            new_conn_generated = True
        Else
            _CONN = mysql_conn
            new_conn_generated = False
        End If
        _VALIDATED = False

    End Sub

    ''' <summary>
    ''' BalanceDays and DaysRemains_clintUpd are filled only on the automatic path (ActivateManul
    ''' False), through ValidateKey. A non-empty TransactionDate replaces today's date for
    ''' validation. NoUse is never read.
    ''' </summary>
    Public Function XShow(ByRef BalanceDays As Integer, ByRef DaysRemains_clintUpd As Integer, Optional ByVal TransactionDate As String = "", Optional ByVal ActivateManul As Boolean = False, Optional ByVal NoUse As Boolean = False) As Boolean
        Text = "Activate Product"

        _VALIDATED = False
        GetCompanyInfo()
        ' Picks the serial source below: the machine serial on the server, the serial stored in
        ' the database elsewhere.
        Dim _IsThisServer As Boolean = _licx.IsthisServer(_CONN)

        ' The manual path never calls ValidateKey, so the dialog opens whenever a license record
        ' exists with a non-empty serial, even if that license is still valid.
        If ActivateManul Then

            lblProduct.Text = My.Application.Info.Title
            Dim activateDate As DateTime = Date.MinValue
            btnActivate.Enabled = False
            deAtivation.Enabled = False
            deAtivation.EditValue = Now.Date
            btnDemo.Visible = True

            If _licx.IsLicxExisted(_CONN) Then

                txtKey.Text = _licx.GetGUID(_CONN)
                If _IsThisServer Then
                    ' Serial layout is the machine serial, a hyphen, the encrypted activation
                    ' date, then the encrypted maximum trial days joined with no separator.
                    txtSerial.Text = _licx.GetSystemSerial() & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString()) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString())
                Else
                    txtSerial.Text = _licx.GetDBSerial(_CONN) & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString()) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString())
                End If

                If txtSerial.Text.Trim.Length > 0 Then
                    activateDate = _licx.GetActivatedDate(_CONN)
                    If Not IsNothing(activateDate) Then
                        deAtivation.EditValue = DateTime.Parse(activateDate)
                        deAtivation.Enabled = False
                    Else
                        deAtivation.EditValue = Now.Date
                        deAtivation.Enabled = True
                    End If


                    Dim RazorDay As String = _licx.GetLicenseRemainingDays(_CONN, Now.Date, 0)
                    ' Once the license has been extended, the demo button is hidden, so applying a
                    ' key is the only remaining action.
                    If _licx.IsDatedExtended(_CONN) Then
                        btnDemo.Visible = False
                        If txtKey.Text.Trim.Length > 0 Then
                            Lbl_License.Text = "Key Applied"
                        Else
                            Lbl_License.Text = RazorDay
                        End If
                        lblMessage.Text = "Call 555-0100 to renew"

                    Else
                        Lbl_License.Text = RazorDay
                        btnDemo.Text = "Extend [F7]"
                        lblMessage.Text = "You can extend this DEMO version to few days more"

                    End If
                    ' Blocks until a button handler or the user closes the form; XShow then
                    ' returns whatever _VALIDATED holds.
                    ShowDialog()
                Else
                    _VALIDATED = False
                    XtraMessageBox.Show("Product serial not valid. Please contact the software vendor.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    CloseMe()
                End If

            Else
                ' With no license record, a set conature flag means a demo was saved earlier
                ' (btnDemo_Click sets it), so a new demo is refused.
                If IsFixed() Then
                    'Licx file is Fixed
                    _VALIDATED = False
                    XtraMessageBox.Show("Couldn't validate your license. Please contact the software vendor.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    CloseMe()
                Else
                    If _IsThisServer Then
                        ' A fresh demo serial encodes the date text of deAtivation and a fixed
                        ' 60-day trial; deAtivation was set to today at the start of this branch.
                        txtSerial.Text = _licx.GetSystemSerial() & "-" & _licx.EncryMyString(Date.Parse(deAtivation.Text)) & _licx.EncryMyString("60")
                        btnDemo.Text = "Demo [F7]"
                        deAtivation.EditValue = Now.Date
                        lblMessage.Text = "You can activate as DEMO"
                        deAtivation.Enabled = True
                        ShowDialog()
                    Else
                        _VALIDATED = False
                        XtraMessageBox.Show("Please activate product in Server.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        CloseMe()
                    End If

                End If

            End If


        Else
            Dim Copiedapp As Boolean = False
            ' A passing validation skips the dialog entirely and goes to the final Else, which
            ' disposes the form without showing it.
            If Not ValidateKey(BalanceDays, DaysRemains_clintUpd, Copiedapp, TransactionDate) Then
                Dim activateDate As DateTime = Date.MinValue
                btnActivate.Enabled = False
                deAtivation.Enabled = False
                deAtivation.EditValue = Now.Date
                btnDemo.Visible = True
                If _licx.IsLicxExisted(_CONN) Then

                    If _IsThisServer Then
                        txtSerial.Text = _licx.GetSystemSerial() & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString()) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString())
                    Else
                        txtSerial.Text = _licx.GetDBSerial(_CONN) & "-" & _licx.EncryMyString(_licx.GetActivatedDate(_CONN).ToString()) & _licx.EncryMyString(_licx.GetMaxTrialDays(_CONN).ToString())
                    End If

                    If txtSerial.Text.Trim.Length > 0 Then
                        activateDate = _licx.GetActivatedDate(_CONN)
                        If Not IsNothing(activateDate) Then
                            deAtivation.EditValue = activateDate
                            deAtivation.Enabled = False
                        Else
                            deAtivation.EditValue = Now.Date
                            deAtivation.Enabled = True
                        End If

                        Dim daysRazor As String = _licx.GetLicenseRemainingDays(_CONN, Now.Date, 0)
                        ' ValidateLicense reports through Copiedapp, and that message replaces the
                        ' remaining-days text.
                        If Copiedapp Then
                            Lbl_License.Text = "Copied from outside"
                        Else
                            Lbl_License.Text = daysRazor
                        End If

                        If _licx.IsDatedExtended(_CONN) Then
                            btnDemo.Visible = False
                            lblMessage.Text = "Contact to the Software Vendor."

                        Else
                            btnDemo.Text = "Extend [F7]"
                            lblMessage.Text = "You can extend this DEMO for few days more"

                        End If

                        ShowDialog()
                    Else
                        _VALIDATED = False
                        XtraMessageBox.Show("Product serial not valid. Please contact the software vendor.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        CloseMe()
                    End If

                Else
                    If IsFixed() Then
                        'Licx file is Fixed
                        _VALIDATED = False
                        XtraMessageBox.Show("Couldn't validate your license. Please contact the software vendor.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        CloseMe()
                    Else

                        If _IsThisServer Then
                            ' Reads EditValue rather than Text, which was set to today at the
                            ' start of this branch.
                            txtSerial.Text = _licx.GetSystemSerial() & "-" & _licx.EncryMyString(Date.Parse(deAtivation.EditValue)) & _licx.EncryMyString("60")
                            Lbl_License.Text = "Not Activated"
                            btnDemo.Text = "Demo [F7]"
                            deAtivation.EditValue = Now.Date
                            lblMessage.Text = "You can activate as DEMO"
                            deAtivation.Enabled = True
                            ShowDialog()
                        Else
                            _VALIDATED = False
                            XtraMessageBox.Show("Please activate product on server computer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            CloseMe()
                        End If

                    End If
                End If
            Else
                ' Success on the automatic path: the form is released without being shown and
                ' XShow returns True.
                _VALIDATED = True
                CloseMe()
            End If

        End If

        Return _VALIDATED
    End Function

    ''' <summary>
    ''' Reads the newest company database name (highest trnasid) from existedcompanyinfo, then the
    ''' first companymaster row of that database, and shows the name, address and email. Errors only
    ''' raise a message, so XShow carries on with blank fields.
    ''' </summary>
    Private Sub GetCompanyInfo()

        Dim dtbl As New DataTable
        Dim query As String = ""
        Dim dbname As String = ""

        Dim AppTrack As New AppTracking
        Try

            query = "select databasenme from defaultsas.existedcompanyinfo order by trnasid desc;"
            dtbl = _Services.ExecuteQuery(query, _CONN).Tables(0)
            If dtbl.Rows.Count > 0 Then

                dbname = dtbl.Rows(0)!DatabaseNme
                dtbl.Reset()
                ' Doubling backticks keeps the database name inside the quoted identifier even if
                ' it contains a backtick.
                query = "select coname,concat(coshopno,' ',costreetrd,' ',coothers,' ',cityname) as coadd,coemail as email from `" & dbname.Replace("`", "``") & "`.companymaster order by trnasid;"
                dtbl = _Services.ExecuteQuery(query, _CONN).Tables(0)
                If dtbl.Rows.Count > 0 Then
                    TXT_COMPANY.Text = dtbl.Rows(0)!CoName
                    TXT_ADD.Text = dtbl.Rows(0)!coadd
                    TXT_EMAIL.Text = dtbl.Rows(0)!email
                End If

            End If
            ' Sits outside both row checks, so the tracked-computer count is filled even when no
            ' company is found.
            TXT_TOT_ACSED.Text = AppTrack.GetTotalTrackedComputersCount(_CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[GetCompanyInfo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtbl.Dispose()
            AppTrack = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Routes every close (button, title bar or handler) through CloseMe, so the font and any owned
    ''' connection are released.
    ''' </summary>
    Private Sub xtraKeyfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shortcuts fire only with no Shift, Control or Alt: F9 closes, F8 activates, F7 runs the
    ''' demo/extend button.
    ''' </summary>
    Private Sub xtraKeyfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.Shift = False And e.Control = False And e.Alt = False Then

            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If

            If e.KeyCode = Keys.F8 Then
                btnActivate.PerformClick()
            End If

            If e.KeyCode = Keys.F7 Then
                btnDemo.PerformClick()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Restores the global font, drops the helper objects and disposes the form. Any exception is
    ''' swallowed. The Finally block closes the connection only if this form opened it.
    ''' </summary>
    Private Sub CloseMe()
        Try
            AppearanceObject.DefaultFont = defaltFont
            _licx = Nothing
            _Crypt = Nothing
            _Hardware = Nothing
            _Services = Nothing
            _WebService = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If new_conn_generated Then
                If Not IsNothing(_CONN) Then
                    ' The state check means a connection that is already closed is not closed or
                    ' disposed again, for example when CloseMe runs a second time through
                    ' FormClosing.
                    If _CONN.State <> ConnectionState.Closed Then
                        _CONN.Close()
                        _CONN.Dispose()
                    End If
                End If
            End If

        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The activate button is usable only while the key box holds non-blank text.
    ''' </summary>
    Private Sub txtKey_EditValueChanged(sender As Object, e As EventArgs) Handles txtKey.EditValueChanged
        btnActivate.Enabled = txtKey.Text.Trim.Length > 0
    End Sub

    ''' <summary>
    ''' Chooses the action from the caption XShow set, compared in upper case, so captions must stay
    ''' "Demo [F7]" or "Extend [F7]"; any other caption does nothing.
    ''' </summary>
    Private Sub btnDemo_Click(sender As Object, e As EventArgs) Handles btnDemo.Click

        Select Case btnDemo.Text.ToUpper
            Case "DEMO [F7]"

                ' A True result from IsPiratedVersion leads to saving the demo license; a False
                ' result marks the label "Pirated", hides the button and moves focus to the key
                ' box.
                If _licx.IsPiratedVersion(txtSerial.Text, _CONN) Then
                    If _licx.SaveLicx(Date.Parse(deAtivation.EditValue), txtSerial.Text, txtKey.Text, _CONN) Then
                        ' Sets the conature flag that IsFixed reads, so a later run with the
                        ' license record gone will not offer a new demo.
                        _Services.ExecuteQuery("update defaultsas.conature set sales_tax='true'; commit;", True, _CONN)

                        XtraMessageBox.Show("Product has been activated as Demo.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        _VALIDATED = True
                        Me.Close()
                    End If
                Else
                    Lbl_License.Text = "Pirated"
                    btnDemo.Visible = False
                    txtKey.SelectAll()
                    txtKey.Focus()
                End If

            Case "EXTEND [F7]"
                ' Extends by 60 days with no key. On failure the dialog stays open and _VALIDATED
                ' stays False.
                If _licx.ExtendDay(_CONN, "", 60) Then
                    _VALIDATED = True
                    Close()
                Else
                    _VALIDATED = False
                End If
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Applies the typed key with zero extra days. The form closes only when ExtendDay succeeds.
    ''' </summary>
    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click


        If _licx.ExtendDay(_CONN, txtKey.Text, 0) Then
            _VALIDATED = True

            Close()
        Else
            _VALIDATED = False
        End If
    End Sub

    ''' <summary>
    ''' True when any conature row has sales_tax='true'. A query error shows a message and yields
    ''' False.
    ''' </summary>
    Private Function IsFixed() As Boolean
        Dim _result As Boolean = False
        Dim query As String = ""
        Try
            query = "select sales_tax from defaultsas.conature where (sales_tax='true') limit 1"
            _result = _Services.ExecuteQuery(query, _CONN).Tables(0).Rows.Count > 0
        Catch ex As Exception
            XtraMessageBox.Show("[IsFixed]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _result
    End Function

    ''' <summary>
    ''' Runs ValidateLicense, which fills the remaining-days text, both day counts and the copied
    ''' flag through ByRef arguments, and shows the remaining-days text on Lbl_License. Any
    ''' exception returns False after a message.
    ''' </summary>
    Private Function ValidateKey(ByRef BalDays As Integer, ByRef DaysRemains_clintUpd As Integer, ByRef copiedapp As Boolean, Optional ByVal TransactionDt As String = "") As Boolean
        Dim _Result As Boolean = False
        Dim RazorDay As String = ""

        Try

            If _licx.IsLicxExisted(_CONN) Then
                Dim runningDate As Date
                If TransactionDt.Trim.Length = 0 Then
                    ' Without a transaction date, the stored running date is first set to today
                    ' and then read back, so validation uses the value now held in the license
                    ' record.
                    _licx.UpdateLicx(LicxFileds.RunningDate, Now.Date, _CONN)
                    runningDate = _licx.GetRunningDate(_CONN)
                Else
                    ' Date.Parse follows the current culture. Text it cannot parse throws, and the
                    ' Catch turns that into a False result.
                    runningDate = Date.Parse(TransactionDt)
                End If
                _Result = _licx.ValidateLicense(_CONN, RazorDay, runningDate, BalDays, DaysRemains_clintUpd, copiedapp)
            Else
                If TransactionDt.Trim.Length = 0 Then
                    _Result = _licx.ValidateLicense(_CONN, RazorDay, Now.Date, BalDays, DaysRemains_clintUpd, copiedapp)
                Else
                    _Result = _licx.ValidateLicense(_CONN, RazorDay, Date.Parse(TransactionDt), BalDays, DaysRemains_clintUpd, copiedapp)
                End If

            End If

            ' A numeric result such as "12" becomes "12 days to expire"; non-numeric text is shown
            ' unchanged.
            If IsNumeric(RazorDay) Then
                Lbl_License.Text = RazorDay & " days to expire"
            Else
                Lbl_License.Text = RazorDay
            End If


        Catch ex As Exception
            _Result = False
            XtraMessageBox.Show("[ValidateKey]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _Result
    End Function


End Class
