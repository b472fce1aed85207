' Lets the user attach a purchaser to a trade-party account and set the date range from which that
' link takes effect, then saves it. One MySQL connection is opened in the constructor and shared
' by every query and helper until CloseMe closes it. Picking a party through the account lister
' calls LoadPartyExistedData, which shows the party's current purchaser and dates. Choosing a
' purchaser in the combo calls GetPurchaserData, which stores its id in the combo's Tag. Save runs
' ValidateData and then SaveData, and the radio group chooses the mode passed to the saver.
Imports RaldaDor.Services
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators

Public Class xtraPurcDetils

    Private _Services As Fetch
    Private _CONN As MySqlConnection
    Private _CTRLBIND As ControlBindings
    Private _COMN As comfunc
    ''' <summary>
    ''' Set by xShow before SetCtrls runs, and used for the company period dates, the lister and
    ''' date validation.
    ''' </summary>
    Private _CompanyID As Integer

    Private _Verify As verify
    Public Sub New(ByVal databasename As String)
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()

        _Services = New Fetch(databasename)
        _CTRLBIND = New ControlBindings
        _COMN = New comfunc
        _Verify = New verify

        ' The connection string comes from the Fetch service built for the given database name, so
        ' every query on this form runs against that database.
        _CONN = New MySqlConnection(_Services.GetConnectionString)

        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a failed open the form tears itself down at once, so xShow must not be relied on
            ' after a failed construction.
            Me.CloseMe()
        End Try
    End Sub


    ''' <summary>
    ''' Shared teardown used by a failed constructor, by xShow when SetCtrls fails, and by
    ''' FormClosing. Errors during disposal are swallowed, and the Finally still closes the shared
    ''' connection whatever happened.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing

            _Verify = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Entry point: the company id must be stored before SetCtrls, because SetCtrls reads the
    ''' company period. Save stays disabled until a party is picked from the lister.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer)
        Me.Text = "Purchaser Details"

        Me.BTN_SAVE.Enabled = False

        _CompanyID = companyid

        If SetCtrls() = True Then
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the purchaser combo could be filled. The date pickers are then set to
    ''' the company period, so a failed fill keeps the form from being shown.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim _RET_VAL As Boolean = False
        Try

            ' Index 1 is the mode SaveData treats as a rate change. If this assignment changes the
            ' index, its handler also clears the controls.
            RG_OPTNS.SelectedIndex = 1

            If _CTRLBIND.SetPurchaserComboList(CMB_PURCHSR, _CONN, 0) Then
                TXT_DT_FROM.Value = _Verify.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
                TXT_DT_TO.Value = _Verify.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

                _RET_VAL = True
            End If
        Catch ex As Exception
            _RET_VAL = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Closing by any route, including the Close button, goes through CloseMe, so the connection is
    ''' closed there.
    ''' </summary>
    Private Sub xtraPartyOptns_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub xtraPartyOptns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier keys acts as Close, and Ctrl+S alone acts as Save.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            End If
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                Me.BTN_SAVE.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_PARTY_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        ' Upper-casing the key first means lower-case letters also fall into the letter branch
        ' below.
        Dim _ASCII As Integer = Asc(e.KeyChar.ToString.ToUpper)

        ' A letter opens the lister seeded with that letter, a space opens it seeded with the
        ' current text, and Enter opens it only while no party id is held. The key is marked
        ' handled so it never reaches the text box.
        If _ASCII >= Asc("A") And _ASCII <= Asc("Z") Then
            e.Handled = True

            Dim _DLG As New GARRETRA.Listers.acLister(_CONN)

            ' The lister returns Nothing when nothing is chosen. Otherwise the first row supplies
            ' the party name, its id (kept in Tag) and its city.
            Dim _DT As DataTable = _DLG.xShow(Me.MdiParent, e.KeyChar, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS, 0, _CompanyID, False, 0, "")

            If IsNothing(_DT) = False Then
                TXT_PARTY.Text = _DT.Rows(0)("PARTY")
                TXT_PARTY.Tag = _DT.Rows(0)("P_ID")
                TXT_CITY.Text = _DT.Rows(0)("P_CITY")


                ' Save is enabled only when a party has actually come back from a lister.
                Me.BTN_SAVE.Enabled = True
            End If
            _DLG.Dispose()

            ' Runs even when the lister returned nothing. With no id held, the id converts to 0
            ' and LoadPartyExistedData clears the whole form, including the party text.
            LoadPartyExistedData(TXT_PARTY.Tag)

            ' Moves focus to the next control after the party is resolved.
            SendKeys.Send("{TAB}")

        ElseIf _ASCII = Asc(" ") Then
            e.Handled = True

            Dim _DLG As New GARRETRA.Listers.acLister(_CONN)

            Dim _DT As DataTable = _DLG.xShow(Me.MdiParent, TXT_PARTY.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS, 0, _CompanyID, False, 0, "")

            If IsNothing(_DT) = False Then
                TXT_PARTY.Text = _DT.Rows(0)("PARTY")
                TXT_PARTY.Tag = _DT.Rows(0)("P_ID")
                TXT_CITY.Text = _DT.Rows(0)("P_CITY")

                Me.BTN_SAVE.Enabled = True
            End If
            _DLG.Dispose()

            LoadPartyExistedData(TXT_PARTY.Tag)

            SendKeys.Send("{TAB}")

        ElseIf _ASCII = Asc(vbCr) Then
            ' When a party id is already held, Enter skips the lister and only reloads that
            ' party's data and tabs on.
            If Val(TXT_PARTY.Tag) = 0.0R Then
                e.Handled = True

                Dim _DLG As New GARRETRA.Listers.acLister(_CONN)

                Dim _DT As DataTable = _DLG.xShow(Me.MdiParent, TXT_PARTY.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS, 0, _CompanyID, False, 0, "")

                If IsNothing(_DT) = False Then
                    TXT_PARTY.Text = _DT.Rows(0)("PARTY")
                    TXT_PARTY.Tag = _DT.Rows(0)("P_ID")
                    TXT_CITY.Text = _DT.Rows(0)("P_CITY")


                    Me.BTN_SAVE.Enabled = True
                End If
                _DLG.Dispose()
            End If

            LoadPartyExistedData(TXT_PARTY.Tag)
            SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub TXT_SETL_DT_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim _ASCII As Integer = Asc(e.KeyChar)

        If _ASCII = Asc(vbCr) Then
            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Loads the party's active link (flg = 'N') to show the current purchaser and percentage, and
    ''' seeds the date pickers from it. A non-positive id clears the form instead.
    ''' </summary>
    Private Sub LoadPartyExistedData(ByVal id As Integer)
        Dim _QRY As String = ""
        Dim _DT As New DataTable
        Dim _mstid As Integer = 0
        Try
            If id > 0 Then

                ' The null fallbacks make every column safe to read: a missing name becomes a
                ' space, missing ids and percentage become 0, and missing dates become one fixed
                ' literal that is tested for below.
                _QRY = "select ifnull(purchermst.pname,space(1)) as pname,ifnull(purchermst.perc,0) as purc_perc,ifnull(purchermst.trnasid,0) as pmstid,ifnull(purcher_trans.trnasid,0) as ptransid,ifnull(purcher_trans.frmdt,'1979/05/26') as frmdt,ifnull(purcher_trans.todt,'1979/05/26') as todt from accountmaster left join purcher_trans on (purcher_trans.acid=accountmaster.trnasid) left join purchermst on (purchermst.trnasid=purcher_trans.pusrmstid) where (purcher_trans.acid=" & id & ") and (purcher_trans.flg='N');"
                _DT = _Services.ExecuteQuery(_QRY, _CONN).Tables(0)

                ' Only the first matching row is used. With no active link, the current-purchaser
                ' fields are blanked but the dates and combo are left unchanged.
                If _DT.Rows.Count > 0 Then
                    _mstid = Val(_DT.Rows(0)("pmstid"))

                    TXT_CURNT_PURCR.Text = _DT.Rows(0)("pname")
                    TXT_CURNT_PURCR.Tag = Val(_DT.Rows(0)("ptransid"))
                    TXT_CUNT_PERC.Text = Val(_DT.Rows(0)("purc_perc")).ToString("0.000")


                    ' A date equal to the fallback literal means the stored date was null, so the
                    ' company period start or end is used instead.
                    If Date.Parse(_DT.Rows(0)("frmdt")) = Date.Parse("1979/05/26") Then
                        Me.TXT_DT_FROM.Value = _Verify.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
                    Else
                        Me.TXT_DT_FROM.Value = Date.Parse(_DT.Rows(0)("frmdt"))
                    End If

                    If Date.Parse(_DT.Rows(0)("todt")) = Date.Parse("1979/05/26") Then
                        Me.TXT_DT_TO.Value = _Verify.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
                    Else
                        Me.TXT_DT_TO.Value = Date.Parse(_DT.Rows(0)("todt"))
                    End If

                    ' The combo is refilled with the current purchaser's master id passed in.
                    _CTRLBIND.SetPurchaserComboList(CMB_PURCHSR, _CONN, _mstid)

                    Me.CMB_PURCHSR.SelectedIndex = 0
                    ' Clearing Tag after setting the index means ValidateData rejects the save
                    ' until a later selection change sets the purchaser id through
                    ' GetPurchaserData.
                    Me.CMB_PURCHSR.Tag = 0
                Else
                    TXT_CURNT_PURCR.Text = ""
                    TXT_CURNT_PURCR.Tag = 0
                    TXT_CUNT_PERC.Text = 0
                End If
            Else
                ' An id of 0 or less resets every field, so a failed or cancelled party lookup
                ' leaves a blank form.
                Me.ClearCtrls()
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPartyExistedData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DT) Then
                _DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the party, purchaser, percentages and city, sets the dates back to the company
    ''' period, and refills the purchaser combo. Called after each mode change and after a saved
    ''' entry when the user continues.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            Me.TXT_PARTY.Text = ""
            Me.TXT_PARTY.Tag = 0

            ' Setting index 0 before the refill can raise the combo's change handler, which
            ' rereads the purchaser data.
            Me.CMB_PURCHSR.SelectedIndex = 0
            Me.TXT_CURNT_PURCR.Tag = 0
            Me.CMB_PURCHSR.Tag = 0

            Me.TXT_CUNT_PERC.Text = 0
            Me.TXT_PERC.Text = 0

            Me.TXT_CURNT_PURCR.Text = ""
            Me.TXT_CITY.Text = ""

            TXT_DT_FROM.Value = _Verify.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
            TXT_DT_TO.Value = _Verify.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

            _CTRLBIND.SetPurchaserComboList(CMB_PURCHSR, _CONN, 0)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Collects the form state and hands it to DataSaver in a single call, which returns True on
    ''' success. Any exception is shown and reported as False, and the cursor is always restored.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim _TRAN_STAT As Boolean = False
        Dim _PARTY_ID As Integer = Val(TXT_PARTY.Tag)
        Dim _ROW_ID As String = ""
        Dim _SVR As New DataSaver


        ' Index 1 of the radio group is passed as the rate-change flag, and index 0 as False.
        Dim _IsRATE_CHG As Boolean = RG_OPTNS.SelectedIndex = 1


        ' The id of the party's current link, stored in Tag by LoadPartyExistedData, or 0 when the
        ' party has none.
        Dim _OLD_PURCR_TRNAS_ID As Integer = Val(TXT_CURNT_PURCR.Tag)


        Dim _PURCR_ID As Integer = Val(CMB_PURCHSR.Tag)
        Dim _PARTY_AID As Integer = Val(TXT_PARTY.Tag)
        ' The dates are passed as the pickers' display text, not as Date values.
        Dim _fromdt As String = TXT_DT_FROM.Text
        Dim _todt As String = TXT_DT_TO.Text


        Try
            Me.Cursor = Cursors.WaitCursor

            _TRAN_STAT = _SVR.SavePurchaserData(_IsRATE_CHG, _OLD_PURCR_TRNAS_ID, _PURCR_ID, _PARTY_AID, _fromdt, _todt, _CONN)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _TRAN_STAT = False
        Finally
            _SVR = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return _TRAN_STAT
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which moves focus to the field at fault:
    ''' party, purchaser, each date against the company rules, and finally the from date against the
    ''' party's latest link.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim _ret_val As Boolean = False

        Try

            If Val(TXT_PARTY.Tag) = 0.0R Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid selection of party.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_PARTY.SelectAll()
                TXT_PARTY.Focus()

            ElseIf Val(CMB_PURCHSR.Tag) = 0.0R Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid selection of purchaser.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CMB_PURCHSR.SelectAll()
                CMB_PURCHSR.Focus()

            ElseIf Not _Verify.ValidateTrasactionDate(TXT_DT_FROM.Text, _CompanyID, _CONN, 0, False, False, True) Then
                TXT_DT_FROM.SelectAll()
                TXT_DT_FROM.Focus()

            ElseIf Not _Verify.ValidateTrasactionDate(TXT_DT_TO.Text, _CompanyID, _CONN, 0, False, False, True) Then
                TXT_DT_TO.SelectAll()
                TXT_DT_TO.Focus()

            ElseIf Not ValidateFromDate(TXT_PARTY.Tag) Then
                TXT_DT_FROM.SelectAll()
                TXT_DT_FROM.Focus()

            Else
                _ret_val = True
            End If


        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _ret_val = False
        End Try
        Return _ret_val
    End Function

    ''' <summary>
    ''' Passes when the party has no links, or when the entered from date is on or after the latest
    ''' from date stored for that party. Otherwise it shows the earliest allowed date.
    ''' </summary>
    Private Function ValidateFromDate(ByVal party_id As Integer) As Boolean
        Dim _RET_VAL As Boolean = False
        Dim _QRY As String = ""
        Dim _DR As MySqlDataReader = Nothing

        ' Parsed before the Try, so unparsable picker text throws to the caller, where
        ' ValidateData's handler reports it.
        Dim _FROM_DTE As Date = Date.Parse(TXT_DT_FROM.Text)
        Dim _with_eff_from As Date = Nothing

        Try
            ' MAX returns one row even when nothing matches, with a null value in that case.
            _QRY = "select max(purcher_trans.frmdt) as dt from purcher_trans where (purcher_trans.acid = " & party_id & ");"

            Using _CMD As New MySqlCommand(_QRY, _CONN)
                _DR = _CMD.ExecuteReader

                While _DR.Read
                    If IsDBNull(_DR("dt")) Then
                        _RET_VAL = True
                        ' A null maximum means no earlier link, so the comparison and message are
                        ' skipped. Leaving the Using and Try still disposes the command and closes
                        ' the reader.
                        GoTo JMP_READER_CLOSE
                    Else
                        _with_eff_from = Date.Parse(_DR("dt"))
                    End If
                End While
            End Using

            ' If no row were read, the default Date minimum would let any from date pass. Example:
            ' latest 01/04 and entered 15/03 fails, with a message asking for a date on or after
            ' 01/04.
            If _FROM_DTE >= _with_eff_from Then
                _RET_VAL = True
            End If

            If Not _RET_VAL Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid from date." & vbNewLine & "From date should be >= " & _with_eff_from.ToString("dd/MM/yyyy"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateFromDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(_DR) = False Then
                _DR.Close()
            End If
        End Try


JMP_READER_CLOSE:

        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Looks up the purchaser by the combo's display text and uses the first match for its id and
    ''' percentage. If nothing matches, the previous Tag and percentage stay as they were.
    ''' </summary>
    Private Sub GetPurchaserData()
        Dim _QRY As String = ""
        Dim _DT As New DataTable

        Dim _PUR_NAME As String = Me.CMB_PURCHSR.Text
        Try


            If _PUR_NAME.Trim.Length > 0 Then
                ' The name is escaped with MySqlHelper.EscapeString before it is placed inside the
                ' quoted literal.
                _QRY = "select trnasid,perc from purchermst where (pname='" & MySqlHelper.EscapeString(_PUR_NAME) & "')"
                _DT = _COMN.GetData(_QRY, _CONN, False)

                If _DT.Rows.Count > 0 Then
                    Me.CMB_PURCHSR.Tag = Val(_DT.Rows(0)("trnasid"))
                    Me.TXT_PERC.Text = Val(_DT.Rows(0)("perc")).ToString("0.000")
                End If
            Else
                ' Blank text clears the purchaser id, so ValidateData then rejects the save.
                Me.CMB_PURCHSR.Tag = 0
                Me.TXT_PERC.Text = 0
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPurchaserData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(_DT) = False Then
                _DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves only after every check passes. The user then either starts a fresh entry or closes the
    ''' form.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If ValidateData() Then

            If SaveData() Then
                ' The default button is No, so pressing Enter on this prompt closes the form.
                If DevExpress.XtraEditors.XtraMessageBox.Show("Data have been updated. Do you have more entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Clearing first and then setting mode 1 returns the form to its starting
                    ' state, with focus back on the party field.
                    ClearCtrls()
                    Me.RG_OPTNS.SelectedIndex = 1
                    TXT_PARTY.SelectAll()
                    TXT_PARTY.Focus()

                Else
                    Me.BTN_CLOSE.PerformClick()
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Enter in either date picker moves focus on like Tab.
    ''' </summary>
    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT_FROM.KeyPress, TXT_DT_TO.KeyPress
        Dim _ASCII As Integer = Asc(e.KeyChar)

        If _ASCII = Asc(vbCr) Then
            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Mode 0 locks both dates, and mode 1 unlocks only the from date. The to date is never
    ''' editable here.
    ''' </summary>
    Private Sub RG_OPTNS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RG_OPTNS.SelectedIndexChanged
        Dim _SEL_INDX As Integer = RG_OPTNS.SelectedIndex


        Select Case _SEL_INDX
            Case 0
                Me.TXT_DT_FROM.Enabled = False
                Me.TXT_DT_TO.Enabled = False
            Case 1
                Me.TXT_DT_FROM.Enabled = True
                Me.TXT_DT_TO.Enabled = False
        End Select

        ' Every mode switch discards the current entry, so the party must be picked again.
        Me.ClearCtrls()

    End Sub

    ''' <summary>
    ''' Each selection change refreshes the purchaser id and percentage used for validation and
    ''' saving.
    ''' </summary>
    Private Sub CMB_PURCHSR_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_PURCHSR.SelectedIndexChanged
        Me.GetPurchaserData()
    End Sub
End Class
