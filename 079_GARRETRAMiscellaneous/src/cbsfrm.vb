' Runs a form for changing a bill's status and entering receipt adjustment lines on a C1FlexGrid.
' The constructor opens one MySQL connection that every later query and the close path share.
' ShowMeNow must be called next: it checks the user's privilege, stores the company, user and
' year, builds the company decimal format, then sets up the grid and lists before showing the
' form. CloseMe is reached from the close button, from the form's FormClosing event and when the
' privilege is refused; it releases the reservations and closes the shared connection.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Users
Imports ExpressionEv
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Accounts
Imports GARRETRA.Options
Imports System.Data

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows every caught error in one message box, with the failing routine's name in brackets
    ''' followed by the exception text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + _
                        "Please contact the Software Vendor to inform about this exception." + vbCrLf + _
                        "Sorry for the inconvenience." + vbCrLf + vbCrLf + _
                        "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Dim comnFunc As New Common.comfunc
    Dim validator As New validators.verify
    Dim EvaluatEv As New ComputeExpressions
    Dim _ACYear As String = ""
    Dim _DSerial As String = ""
    Dim LOADING As Boolean = True
    Dim _MENUTYPE As Integer = 0
    Dim _PARTYID As Integer = 0
    ''' <summary>
    ''' Disposed in CloseMe together with the other shared resources.
    ''' </summary>
    Dim DTBLE_ADDLESS As New DataTable
    Public COMPANY_DECIMAL As String = ""
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        ' The Fetch service and the connection stay alive for the whole life of the form; each
        ' query passes this same open connection, and CloseMe closes it.
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub


    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal userid As Integer, ByVal acyear As String)
        ' The Using block disposes the Privileges object whether access is granted or refused.
        Using Privilege As New GARRETRA.Users.Privileges
            ' Only a True result for the CASH_BANK_VOUCHER standard privilege lets the form set up
            ' and open; any other result shows a message and runs CloseMe.
            If Privilege.GetStandardPrivilege(userid, Users.Privileges.StdPrivilegesTypeEnum.CASH_BANK_VOUCHER, conn) = True Then
                Me.Text = "Change Bill Status"
                lbl_payd.Text = "Receipt Adjustment Details"
                Me.COMPANYID = coid
                Me._UserID = userid
                Me._ACYear = acyear
                ' Stored because CloseMe passes it, together with Me.Tag, to both
                ' reservation-release calls.
                _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
                lbl_status.Text = ""
                TXT_BROKER.Tag = 0
                STATUS = ""
                lnklbl_hist.Enabled = False
                ' Both date boxes start at today in day/month/year order, for example 05/03/2024.
                txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
                txtBrokDate.Text = Now.Date.ToString("dd/MM/yyyy")
                ' Builds a format with one zero per decimal place the company uses. For 2
                ' decimals, Space(2) gives two blanks, Replace turns them into "00", and the
                ' result is "0.00". This must run before InitializeGrd, which copies this format
                ' into the numeric grid columns.
                COMPANY_DESIMALS_FORMAT = "0." + Replace(Space(Services.GetCoDesimalsUsed(COMPANYID, conn)), " ", "0")
                cmb_postjv.SelectedIndex = 0
                LBL_BDT.Text = ""
                InitializeGrd()
                RefreshAddLess()
                InitializeJobWOff()
                LoadAddLessDesc(False)
                ' Save stays disabled after setup, and focus goes to the bill box before the form
                ' is shown as an owned, non-modal window of the parent.
                InsertNewRowAtLast()
                btn_Save.Enabled = False
                txt_bill.Select()
                Me.Show(parant)
            Else
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title + " - UM", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                CloseMe()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Fills the haste combo, then fixes the flxal layout: one fixed header row, one fixed column
    ''' and 15 columns whose indices are kept in fcolentry so that other code can address cells by
    ''' meaning and not by number.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            LoadHaste()
            With fcolentry
                .srno = 0
                .types = 1
                .remarks = 2
                .rate = 3
                .onamt = 4
                .amt = 5
                .bbal = 6
                .alid = 7
                .alacid = 8
                .alacpost = 9
                .alformula = 10
                .alcalwithbill = 11
                .alBehavior = 12
                .aloutput = 13 'Added on 11/04/2009 For the  Showing Proper OutPiut AacordinG to the OutPut Required...
                .alsourcevalue = 14
            End With
            ' Setting Rows.Count to 1 leaves only the header row, so each call begins with an
            ' empty grid.
            With flxal
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 15
                .Cols.Fixed = 1
                .Rows(0).Height = 20
                .Item(0, fcolentry.srno) = "SrNo"
                .Item(0, fcolentry.types) = "Type"
                .Item(0, fcolentry.remarks) = "Remark"
                .Item(0, fcolentry.rate) = "Rate"
                .Item(0, fcolentry.onamt) = "On Amount"
                .Item(0, fcolentry.amt) = "Amount"
                .Item(0, fcolentry.bbal) = "Bill Balance"
                .Item(0, fcolentry.alid) = "alid"
                .Item(0, fcolentry.alacid) = "alacid"
                .Item(0, fcolentry.alacpost) = "alacpost"
                .Item(0, fcolentry.alformula) = "alformula"
                .Item(0, fcolentry.alcalwithbill) = "alcalwithbill"
                .Item(0, fcolentry.alBehavior) = "alBehavior"
                .Item(0, fcolentry.aloutput) = "alout_kind"
                .Item(0, fcolentry.alsourcevalue) = "alsourceval"

                .Cols(fcolentry.srno).Name = "srno"
                .Cols(fcolentry.types).Name = "types"
                .Cols(fcolentry.remarks).Name = "remarks"
                .Cols(fcolentry.rate).Name = "rateamount"
                .Cols(fcolentry.onamt).Name = "onamount"
                .Cols(fcolentry.amt).Name = "amt"
                .Cols(fcolentry.bbal).Name = "bbal"

                .Cols(fcolentry.alid).Name = "alid"
                .Cols(fcolentry.alacid).Name = "alacid"
                .Cols(fcolentry.alacpost).Name = "alacpost"
                .Cols(fcolentry.alformula).Name = "alformula"
                .Cols(fcolentry.alcalwithbill).Name = "alcalwithbill"
                .Cols(fcolentry.alBehavior).Name = "alBehavior"
                .Cols(fcolentry.aloutput).Name = "alout_kind"
                .Cols(fcolentry.alsourcevalue).Name = "alsourcevalue"

                .Cols(fcolentry.srno).Width = 45
                .Cols(fcolentry.types).Width = 200
                .Cols(fcolentry.remarks).Width = 192
                .Cols(fcolentry.rate).Width = 50
                .Cols(fcolentry.onamt).Width = 70
                .Cols(fcolentry.amt).Width = 75
                .Cols(fcolentry.bbal).Width = 75


                ' Rate, On Amount, Amount and Bill Balance hold Doubles and display with the
                ' company decimal format built in ShowMeNow.
                .Cols(fcolentry.rate).DataType = GetType(System.Double)
                .Cols(fcolentry.rate).Format = COMPANY_DESIMALS_FORMAT
                .Cols(fcolentry.onamt).DataType = GetType(System.Double)
                .Cols(fcolentry.onamt).Format = COMPANY_DESIMALS_FORMAT
                .Cols(fcolentry.amt).DataType = GetType(System.Double)
                .Cols(fcolentry.amt).Format = COMPANY_DESIMALS_FORMAT
                .Cols(fcolentry.bbal).DataType = GetType(System.Double)
                .Cols(fcolentry.bbal).Format = COMPANY_DESIMALS_FORMAT

                ' Columns 7 to 14 stay hidden; they carry each row's identifiers, posting, formula
                ' and behaviour data beside the visible values.
                .Cols(fcolentry.alid).Visible = False
                .Cols(fcolentry.alacid).Visible = False
                .Cols(fcolentry.alacpost).Visible = False
                .Cols(fcolentry.alformula).Visible = False
                .Cols(fcolentry.alcalwithbill).Visible = False
                .Cols(fcolentry.alBehavior).Visible = False
                .Cols(fcolentry.aloutput).Visible = False
                .Cols(fcolentry.alsourcevalue).Visible = False
            End With


        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        End Try
    End Sub

    Private Sub LoadHaste()
        ' Reads every haste row sorted by description; only the HasteDesc column is added to the
        ' combo, in that order.
        Dim strSP As String = "select * from hastemaster order by HasteDesc;"

        Dim DTBLE_HasteDescList As New DataTable
        Try
            DTBLE_HasteDescList = Services.ExecuteQuery(strSP, conn).Tables(0)
            ' Items are appended without clearing the combo first, so the list holds one entry per
            ' row returned.
            For Each Row As DataRow In DTBLE_HasteDescList.Rows
                CMB_HASTE.Items.Add(Row("HasteDesc"))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHaste")
        Finally
            ' The table is disposed in Finally whether the query works or fails.
            DTBLE_HasteDescList.Dispose()
        End Try

    End Sub

    Private Sub cbsfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Releases the voucher reservation and the edit-mode reservation (kind 501) held under Me.Tag
    ''' and the stored drive serial, drops the helper objects, and disposes the table, the service
    ''' and the form.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, Nothing)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, 501, Nothing)
            comnFunc = Nothing
            validator = Nothing
            EvaluatEv = Nothing
            DTBLE_ADDLESS.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Closes the shared connection unless it is already closed, whatever happened above.
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts: F2 loads history, Ctrl+S clicks Save, F8 clicks the cancel button and F9
    ''' clicks the close button.
    ''' </summary>
    Private Sub cbsfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            LoadHistory()
        End If
        ' The comparison binds tighter than And, so this reads as Control held and the key being
        ' S.
        If e.Control And e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
        End If
        If e.KeyCode = Keys.F8 Then
            btn_cancel.PerformClick()
        End If
        If e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        CloseMe()
    End Sub
    Private Sub txtmsk_Date_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.Enter, txtBrokDate.Enter
        ' Sending Home puts the caret at the start of the masked date, so that typing fills the
        ' mask from its first position.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtmsk_Date_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.GotFocus, txtBrokDate.GotFocus
        ' The same handler serves both date boxes; the sender is cast to MaskedTextBox so that the
        ' box that took focus has all its text selected.
        DirectCast(sender, MaskedTextBox).SelectAll()
    End Sub

    Private Sub txt_remak_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_remak.GotFocus
        txt_remak.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter (character 13) moves focus to the broker box only when the party box holds text that
    ''' is not blank; with an empty party, Enter leaves the focus where it is.
    ''' </summary>
    Private Sub txt_party_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_party.KeyPress
        If txt_party.Text.Trim.Length > 0 Then
            If Asc(e.KeyChar) = 13 Then
                TXT_BROKER.Focus()
            End If

        End If

    End Sub

End Class
