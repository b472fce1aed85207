' Edits one machine_master row at a time, keyed by beam number. Leaving the beam box looks the row
' up and fills the controls. Save validates the fields and then passes every control value to
' DataSaver.SaveMachineMasterData. Delete removes the row only when no takas row points to it. One
' MySQL connection is opened in the constructor and shared by every query, lister and save until
' CloseMe closes it. Callers must construct the form with a database name and then call xShow, and
' the Tags on the beam and operator boxes hold row ids, where 0 means none chosen.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb


Public Class xtraMachineMaster

#Region "Class Level Variable Declaration"
    ''' <summary>
    ''' Builds the connection string from the database name and runs the ad-hoc queries used by the
    ''' party lookup and by Delete.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in New and used by every query, lister and the save; it is closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    Private _COMN As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Set by xShow and passed to the account lister and the company date checks, so it stays 0
    ''' until xShow runs.
    ''' </summary>
    Private _CompanyID As Integer
    Private _Verify As GARRETRA.Validators.verify
#End Region

#Region "Class Related Function and subs"

    ''' <summary>
    ''' Creates the helpers and opens the connection before the form can be shown. If opening fails,
    ''' the error is shown and CloseMe disposes the form, so the IsDisposed check in xShow then
    ''' returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _COMN = New GARRETRA.Common.comfunc()
        _Verify = New GARRETRA.Validators.verify()
        ' _Services must already exist here because it supplies the connection string.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Tears down the form and runs from three places: a failed connection in New, a failed
    ''' SetCtrls in xShow, and FormClosing. The empty Catch swallows errors from Dispose, and the
    ''' Finally still closes the connection when that happens.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me._Services = Nothing
            Me._COMN = Nothing
            Me._CTRLBIND = Nothing
            Me._Verify = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Checking for Nothing and for the Closed state means a second call, for example after
            ' a failed setup, skips Close instead of acting on a closed connection.
            If Not IsNothing(Me._CONN) Then
                If Me._CONN.State <> ConnectionState.Closed Then
                    Me._CONN.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Entry point after New; parant becomes the owner of the shown form. The company id is stored
    ''' before anything that needs it can run. The controls are then reset and the shift list
    ''' filled, and the form is shown only if the reset succeeded.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, companyid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Machine Master"
        Me._CompanyID = companyid

        ' Delete starts disabled, and only a successful beam lookup enables it, so it cannot act
        ' on an empty form.
        Me.btnDelete.Enabled = False
        If SetCtrls() Then
            GetShiftProdData()
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Resets the entry controls to their starting values and returns False only if an assignment
    ''' throws, in which case xShow closes the form. Tags set to 0 mark that no beam or operator is
    ''' chosen, which SaveData and the Delete handler read.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim retValue As Boolean = False
        Try
            Me.TXT_BEAM_IN_PROD.Enabled = True
            Me.CMB_SHIFT_PROD.Enabled = True
            ' Today's date goes through its short date string, so the time part is dropped.
            Me.TXT_INPUT_DATE.Value = Now.ToShortDateString
            Me.TXT_OUTPUT_DATE.Value = Now.ToShortDateString
            Me.TXT_BEAM_NO.Text = ""
            Me.TXT_BEAM_NO.Tag = 0
            Me.TXT_BEAM_IN_PROD.Text = ""
            Me.CMB_SHIFT_PROD.Text = ""
            Me.TXT_WASTAGE.Text = 0
            Me.TXT_EFFICACY.Text = "0"
            Me.TXT_Total_Shift_Prod.Text = "0"
            Me.TXT_BEAM_QTY.Text = "0"
            Me.TXT_WEFT_QTY.Text = "0"
            Me.TXT_OPERATOR1.Text = ""
            Me.TXT_OPERATOR1.Tag = 0
            Me.TXT_OPERATOR2.Text = ""
            Me.TXT_OPERATOR2.Tag = 0
            Me.TXT_OPERATOR3.Text = ""
            Me.TXT_OPERATOR3.Tag = 0
            ' The production quantity box is shown as 0 and cannot be typed into, but its text is
            ' still sent to SaveMachineMasterData.
            Me.TXT_PROD_QTY.Enabled = False
            Me.TXT_PROD_QTY.Text = 0
            retValue = True
        Catch ex As Exception
            retValue = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return retValue
    End Function

#Region "Form and Control Level Event Handling for Form :: xtraMachineMaster "

    ''' <summary>
    ''' Closing by any route, such as the Close button, F9 or the window's close box, comes through
    ''' here and closes the shared connection.
    ''' </summary>
    Private Sub xtraPartyOptns_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' F9 closes and Ctrl+S saves, each only when no other modifier is held. PerformClick goes
    ''' through the button handlers, so the same validation and teardown apply.
    ''' </summary>
    Private Sub xtraPartyOptns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
    End Sub
#End Region

#Region "Form and Control Level Event Handling for Form :: xtraMachineMaster.designer"

#Region "Control Level Event Handling"

    ''' <summary>
    ''' Shared by the three operator boxes. A letter opens the account lister with that letter as
    ''' the starting search, and a space opens it with the box's current text. Enter opens it only
    ''' when the box has no account id in its Tag yet. Any other key types normally. Setting
    ''' e.Handled stops the key from reaching the box, so the chosen name replaces the text instead
    ''' of being added to it.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_OPERATOR2.KeyPress, TXT_OPERATOR1.KeyPress, TXT_OPERATOR3.KeyPress
        ' The character is uppercased before Asc, so 'k' becomes 'K' (75) and falls in 65 to 90,
        ' the letter range. 32 is space and 13 is Enter.
        Dim ck1 As Integer = Asc(e.KeyChar.ToString.ToUpper)
        If ck1 >= 65 And ck1 <= 90 Then
            e.Handled = True
            Dim _ACLISTER As acLister = New acLister(_CONN)
            ' When the user picks nothing the lister returns Nothing, and the box keeps its text
            ' and Tag. Otherwise the first row's PARTY fills the text and P_ID fills the Tag.
            Dim _ACLDATA As DataTable = _ACLISTER.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.SUPPLIRES_ACCOUNT, 0, _CompanyID, False, 0, "")
            If Not IsNothing(_ACLDATA) Then
                CType(sender, TextEdit).Text = _ACLDATA.Rows(0).Item("PARTY")
                CType(sender, TextEdit).Tag = _ACLDATA.Rows(0).Item("P_ID")
                Me.BTN_SAVE.Enabled = True
            End If
            _ACLISTER.Dispose()
            ' Runs even when nothing was picked. With a Tag of 0 it does nothing, so the dates
            ' stay as they are.
            LoadPartyExistedData(CType(sender, TextEdit).Tag)
            SendKeys.Send("{TAB}")
        ElseIf ck1 = 32 Then
            e.Handled = True
            Dim _ACLISTER As acLister = New acLister(_CONN)
            Dim _ACLDATA As DataTable = _ACLISTER.xShow(Me.MdiParent, CType(sender, TextEdit).Text, ACCOUNTTYPES.SUPPLIRES_ACCOUNT, 0, _CompanyID, False, 0, "")
            If Not IsNothing(_ACLDATA) Then
                CType(sender, TextEdit).Text = _ACLDATA.Rows(0).Item("PARTY")
                CType(sender, TextEdit).Tag = _ACLDATA.Rows(0).Item("P_ID")
                Me.BTN_SAVE.Enabled = True
            End If
            _ACLISTER.Dispose()
            LoadPartyExistedData(CType(sender, TextEdit).Tag)
            SendKeys.Send("{TAB}")
        ElseIf ck1 = 13 Then
            ' When the Tag already holds an id, Enter skips the lister and only reloads dates and
            ' moves on, so Enter on a filled box does not reopen the picker. Val turns a Tag of 0
            ' or an empty Tag into 0.
            If Val(CType(sender, TextEdit).Tag) = 0 Then
                e.Handled = True
                Dim _ACLISTER As acLister = New acLister(_CONN)
                Dim _ACLDATA As DataTable = _ACLISTER.xShow(Me.MdiParent, CType(sender, TextEdit).Text, ACCOUNTTYPES.SUPPLIRES_ACCOUNT, 0, _CompanyID, False, 0, "")
                If Not IsNothing(_ACLDATA) Then
                    CType(sender, TextEdit).Text = _ACLDATA.Rows(0).Item("PARTY")
                    CType(sender, TextEdit).Tag = _ACLDATA.Rows(0).Item("P_ID")
                    Me.BTN_SAVE.Enabled = True
                End If
                _ACLISTER.Dispose()
            End If
            LoadPartyExistedData(CType(sender, TextEdit).Tag)
            SendKeys.Send("{TAB}")
        End If

    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab so focus moves to the next control.
    ''' </summary>
    Private Sub TXT_SETL_DT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' For an account id, reads its purcher_trans row with flg 'N', joined to purchermst, and sets
    ''' the input and output date pickers from frmdt and todt. An id of 0 or less, or no matching
    ''' row, leaves both dates unchanged.
    ''' </summary>
    Private Sub LoadPartyExistedData(ByVal id As Integer)
        Dim str As String = ""
        Dim Dt As DataTable = New DataTable
        Dim nmstid As Integer = 0
        Try
            If id > 0 Then
                ' ifnull replaces a missing frmdt or todt with the fixed value '1979/05/26'. The
                ' checks below compare against that value to detect a missing date.
                str = "" _
                  & "select ifnull(purchermst.pname,space(1)) as pname," _
                  & "ifnull(purchermst.perc,0) as purc_perc," _
                  & "ifnull(purchermst.trnasid,0) as pmstid," _
                  & "ifnull(purcher_trans.trnasid,0) as ptransid," _
                  & "ifnull(purcher_trans.frmdt,'1979/05/26') as frmdt," _
                  & "ifnull(purcher_trans.todt,'1979/05/26') as todt " _
                  & "from accountmaster " _
                  & "left join purcher_trans on (purcher_trans.acid=accountmaster.trnasid) " _
                  & "left join purchermst on (purchermst.trnasid=purcher_trans.pusrmstid) " _
                  & "where (purcher_trans.acid=" & id & ") and (purcher_trans.flg='N');"

                Dt = _Services.ExecuteQuery(str, _CONN).Tables(0)
                ' When several rows match, only the first is used.
                If Dt.Rows.Count > 0 Then
                    nmstid = Val(Dt.Rows(0).Item("pmstid"))

                    ' A missing frmdt falls back to the company period start from _Verify, and a
                    ' missing todt falls back to the period end. A stored date is written into the
                    ' picker as dd/MM/yyyy text. For example, a null todt becomes the fixed value
                    ' and the output picker shows the company period end.
                    If Date.Parse(Dt.Rows(0).Item("frmdt")) = Date.Parse("1979/05/26") Then
                        Me.TXT_INPUT_DATE.Value = Me._Verify.GetCompanyPediodStart(Me._CompanyID, Me._CONN, 0, "")
                    Else
                        Me.TXT_INPUT_DATE.Value = Date.Parse(Dt.Rows(0).Item("frmdt")).ToString("dd/MM/yyyy")
                    End If

                    If Date.Parse(Dt.Rows(0).Item("todt")) = Date.Parse("1979/05/26") Then
                        Me.TXT_OUTPUT_DATE.Value = Me._Verify.GetCompanyPediodEnd(Me._CompanyID, Me._CONN, 0, "")
                    Else
                        Me.TXT_OUTPUT_DATE.Value = Date.Parse(Dt.Rows(0).Item("todt")).ToString("dd/MM/yyyy")
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPartyExistedData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Dt is disposed whether or not the query succeeded.
            If Not IsNothing(Dt) Then
                Dt.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the next entry after a save or delete. Unlike SetCtrls, it also clears
    ''' machine, design, master name, pick and weft matching. It sets Beam In Production to "0",
    ''' which ValidateData treats as empty, so a new entry must fill it.
    ''' </summary>
    Private Sub ClearCtrls()
        Try

            Me.TXT_BEAM_NO.Text = ""
            Me.TXT_BEAM_NO.Tag = 0

            Me.TXT_MACHINENO.Text = ""
            Me.TXT_MACHINENO.Tag = 0
            Me.TXT_DESIGNNO.Text = ""
            Me.TXT_BEAM_IN_PROD.Text = "0"
            Me.TXT_MASTER_NAME.Text = ""
            Me.TXT_OPERATOR1.Text = ""
            Me.TXT_OPERATOR1.Tag = 0
            Me.CMB_SHIFT_PROD.Text = ""
            Me.TXT_WASTAGE.Text = 0

            Me.CMB_SHIFT_PROD.Enabled = True
            Me.TXT_WASTAGE.Enabled = True
            Me.TXT_BEAM_IN_PROD.Enabled = True
            Me.TXT_INPUT_DATE.Value = Now.ToShortDateString
            Me.TXT_OUTPUT_DATE.Value = Now.ToShortDateString
            Me.TXT_Pick.Text = "0"
            Me.TXT_WeftMatching.Text = ""

            ' The numeric 0.00 is converted to the text "0" when it is assigned to Text.
            Me.TXT_EFFICACY.Text = 0.00
            Me.TXT_Total_Shift_Prod.Text = 0.00
            Me.TXT_BEAM_QTY.Text = "0"
            Me.TXT_WEFT_QTY.Text = "0"
            Me.TXT_OPERATOR2.Text = ""
            Me.TXT_OPERATOR2.Tag = 0
            Me.TXT_OPERATOR3.Text = ""
            Me.TXT_OPERATOR3.Tag = 0

        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Passes every form value plus the shared connection to SaveMachineMasterData and returns its
    ''' result. It returns False after showing a message if that call throws. Id is the beam Tag:
    ''' the trnasid of the row loaded by the beam lookup, or 0 when none was found.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim retValue As Boolean = False
        Dim Id As Integer = Val(Me.TXT_BEAM_NO.Tag)
        Dim user As String = ""
        Dim dSave As GARRETRA.Common.DataSaver = New GARRETRA.Common.DataSaver
        Dim operatr1 As String = Val(Me.TXT_OPERATOR1.Text)
        Dim Machine As Integer = Val(Me.TXT_MACHINENO.Tag)
        Dim IDATE As String = TXT_INPUT_DATE.Text
        Dim ODATE As String = TXT_OUTPUT_DATE.Text

        Try
            ' The wait cursor is reset in Finally, so it is restored even when the save throws.
            Me.Cursor = Cursors.WaitCursor
            ' Arguments are positional and must match SaveMachineMasterData's parameter order.
            ' Operators are passed by their Tag ids, not their names.
            retValue = dSave.SaveMachineMasterData(False,
                               Id,
                               Me.TXT_MACHINENO.Text,
                               Me.TXT_DESIGNNO.Text,
                               Me.TXT_BEAM_IN_PROD.Text,
                               Me.TXT_MASTER_NAME.Text,
                               Me.TXT_OPERATOR1.Tag,
                               Me.CMB_SHIFT_PROD.Text,
                               Me.TXT_WASTAGE.Text,
                               Me.TXT_Pick.Text,
                               Me.TXT_WeftMatching.Text,
                               Me.TXT_INPUT_DATE.Text,
                               Me.TXT_OUTPUT_DATE.Text,
                               Me.TXT_EFFICACY.Text,
                               Me.TXT_Total_Shift_Prod.Text,
                               Me.TXT_OPERATOR2.Tag,
                               Me.TXT_OPERATOR3.Tag,
                               Me.TXT_BEAM_NO.Text,
                               Me.TXT_BEAM_QTY.Text,
                               Me.TXT_WEFT_QTY.Text,
                               Me.TXT_PROD_QTY.Text,
                               Me.TXT_QUALITY.Text,
                                _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            retValue = False
        Finally
            dSave = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' Checks the fields from top to bottom and stops at the first failure, which shows a message
    ''' and focuses that field. It returns True only when every check passes. A Beam In Production
    ''' of "0" counts as empty, the same value ClearCtrls leaves there.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim retValue As Boolean = False
        Try
            If TXT_MACHINENO.Text.Trim = "" Then
                XtraMessageBox.Show("Machine No. cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_MACHINENO.SelectAll()
                TXT_MACHINENO.Focus()
            ElseIf TXT_DESIGNNO.Text.Trim = "" Then
                XtraMessageBox.Show("Design No. cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_DESIGNNO.SelectAll()
                TXT_DESIGNNO.Focus()
            ElseIf TXT_BEAM_IN_PROD.Text.Trim = "0" OrElse TXT_BEAM_IN_PROD.Text.Trim = "" Then
                XtraMessageBox.Show("Beam In Production cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_BEAM_IN_PROD.SelectAll()
                TXT_BEAM_IN_PROD.Focus()
            ElseIf TXT_MASTER_NAME.Text.Trim = "" Then
                XtraMessageBox.Show("Master Name cannot be empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_MASTER_NAME.SelectAll()
                TXT_MASTER_NAME.Focus()
            ElseIf Me._Verify.ValidateTrasactionDate(TXT_INPUT_DATE.Text, Me._CompanyID, _CONN, 0, False, False, True) = False Then
                Me.TXT_INPUT_DATE.SelectAll()
                Me.TXT_INPUT_DATE.Focus()
            ElseIf Me._Verify.ValidateTrasactionDate(TXT_OUTPUT_DATE.Text, Me._CompanyID, _CONN, 0, False, False, True) = False Then
                Me.TXT_OUTPUT_DATE.SelectAll()
                Me.TXT_OUTPUT_DATE.Focus()
            Else
                retValue = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            retValue = False
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Returns True when the input date is on or after the latest frmdt stored in purcher_trans for
    ''' the party, or when the party has no rows, because MAX then gives NULL. The comparison uses
    ''' &gt;=, so an input equal to the latest frmdt passes and one a day earlier fails with a
    ''' message naming the latest date.
    ''' </summary>
    Private Function ValidateFromDate(ByVal party_id As Integer) As Boolean
        Dim retValue As Boolean = False
        Dim chkstr As String = ""
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        ' The date is parsed before the Try, so an unparseable input date throws to the caller
        ' instead of showing a message.
        Dim frmdt As Date = Date.Parse(Me.TXT_INPUT_DATE.Text)
        Dim pdate As Date = Date.MinValue
        Try

            chkstr = "select max(purcher_trans.frmdt) as dt " _
                   & "from purcher_trans where (purcher_trans.acid = " & party_id & ");"

            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(chkstr, Me._CONN)
                ' MAX returns a single row, so after the loop pdate holds the latest frmdt.
                dr = cmd.ExecuteReader
                While dr.Read
                    If IsDBNull(dr.Item("dt")) Then
                        retValue = True
                        ' The jump leaves the Using and Try blocks, so the command is disposed and
                        ' the Finally closes the reader before True is returned.
                        GoTo ExitHere
                    End If
                    pdate = Date.Parse(dr.Item("dt"))
                End While
            End Using
            If frmdt >= pdate Then
                retValue = True
            End If
            If Not retValue Then
                XtraMessageBox.Show("Invalid from date." & vbNewLine & "From date should be >= " & pdate.ToString("dd/MM/yyyy"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateFromDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
        End Try
ExitHere:
        Return retValue
    End Function

    ''' <summary>
    ''' Fills the shift combo with a blank entry, DAY and NIGHT, and the blank entry lets the shift
    ''' be cleared. BeginUpdate and EndUpdate group the changes into one refresh.
    ''' </summary>
    Private Sub GetShiftProdData()
        Dim chkstr As String = ""
        Try

            With Me.CMB_SHIFT_PROD
                .Text = ""
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                .Properties.Items.Add("")
                .Properties.Items.Add("DAY")
                .Properties.Items.Add("NIGHT")
                .Properties.EndUpdate()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetShiftProdData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Saves only after validation passes. After a successful save, Yes clears the form and returns
    ''' focus to the beam number for another entry. No, which is the default button, closes the form
    ''' through the Close button and so runs CloseMe. If SaveData fails, the form keeps its values.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As System.EventArgs) Handles BTN_SAVE.Click
        If Me.ValidateData Then
            If Me.SaveData Then
                If XtraMessageBox.Show("Data have been updated. Do you have more entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Me.ClearCtrls()
                    Me.TXT_BEAM_NO.SelectAll()
                    Me.TXT_BEAM_NO.Focus()
                Else
                    BTN_CLOSE.PerformClick()
                End If
            End If
        End If
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_PROD_QTY.KeyPress, TXT_BEAM_QTY.KeyPress, TXT_WEFT_QTY.KeyPress, TXT_Pick.KeyPress, TXT_WASTAGE.KeyPress, TXT_EFFICACY.KeyPress, TXT_Total_Shift_Prod.KeyPress
    End Sub

    ''' <summary>
    ''' Looks up the beam number on leaving the field and fills the form from the matching row. When
    ''' no row matches, the fields keep their current values and the Tag goes back to 0.
    ''' </summary>
    Private Sub TXT_BEAM_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TXT_BEAM_NO.Validating
        Dim str As String = ""
        Try
            If Me.TXT_BEAM_NO.Text.Trim <> "" Then
              ' The beam number is bound as the @beam_no parameter. Operator names come from three
              ' left joins on accountmaster, so a missing account gives an empty name instead of
              ' dropping the row. Rows with an empty beam_no never match.
              str = " select
                        `machine_master`.`trnasid`
                       ,`machine_master`.`beam_no`
                       ,`machine_master`.`machine_no`
                       ,`machine_master`.`design_no`
                       ,ifnull(`machine_master`.`beam_in_prod`, '') beam_in_prod
                       ,`machine_master`.`master_name`
                       ,ifnull(a.`AcName`,'') Operator_1
                       ,ifnull(b.`AcName`,'') Operator_2
                       ,ifnull(c.`AcName`,'') Operator_3
                       ,`machine_master`.`shift_prod`
                       ,ifnull(`machine_master`.`wastage`,0) wastage
                       ,ifnull(`machine_master`.`pick`,0) pick
                       ,`machine_master`.`weft_matching`
                       ,`machine_master`.`input_date`
                       ,`machine_master`.`output_date`
                       ,`machine_master`.`efficacy`
                       ,ifnull(`machine_master`.`total_shift_prod`,0) total_shift_prod
                       ,ifnull(`machine_master`.`beam_qty`,0) beam_qty
                       ,ifnull(`machine_master`.`prod_qty`,0) prod_qty
                       ,ifnull(`machine_master`.`balance_beam`,0) balance_beam
                       ,ifnull(`machine_master`.`weft_qty`,0) weft_qty
                       ,ifnull(`machine_master`.`balance_weft`, '') balance_weft
                       ,`machine_master`.`quality`
                       ,`machine_master`.`operator1`
                       ,`machine_master`.`operator2`
                       ,`machine_master`.`operator3`
                   from `machine_master`
                   left join `accountmaster` a on a.`TrnasID` = `machine_master`.operator1
                   left join `accountmaster` b on b.`TrnasID` = `machine_master`.operator2
                   left join `accountmaster` c on c.`TrnasID` = `machine_master`.operator3
              WHERE `machine_master`.`beam_no` = @beam_no 
              AND IFNULL(`machine_master`.`beam_no`,'') <> ''
              order by `machine_master`.`beam_no`;"

                Dim dt As DataTable = New DataTable
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand(str, _CONN)
                    cmd.Parameters.AddWithValue("@beam_no", Me.TXT_BEAM_NO.Text.Trim)
                    Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
                ' Only the first matching row is used. The beam Tag becomes that row's trnasid,
                ' which SaveData sends as the id and Delete uses. Columns read without ifnull,
                ' such as machine_no, master_name or quality, are assigned straight to Text. A
                ' NULL in one of them throws, and the catch below shows the error with the form
                ' only partly filled.
                If dt.Rows.Count > 0 Then
                    Me.TXT_BEAM_NO.Text = dt.Rows(0).Item("beam_no")
                    Me.TXT_BEAM_NO.Tag = dt.Rows(0).Item("trnasid")
                    Me.TXT_MACHINENO.Text = dt.Rows(0).Item("machine_no")
                    ' The machine Tag is always 0 after a lookup, and SaveData reads it into
                    ' Machine.
                    Me.TXT_MACHINENO.Tag = 0
                    Me.TXT_DESIGNNO.Text = dt.Rows(0).Item("design_no")
                    Me.TXT_BEAM_IN_PROD.Text = dt.Rows(0).Item("beam_in_prod")
                    Me.TXT_MASTER_NAME.Text = dt.Rows(0).Item("master_name")
                    Me.TXT_OPERATOR1.Text = dt.Rows(0).Item("Operator_1")
                    Me.TXT_OPERATOR1.Tag = dt.Rows(0).Item("operator1")
                    Me.CMB_SHIFT_PROD.Text = dt.Rows(0).Item("shift_prod")
                    Me.TXT_WASTAGE.Text = dt.Rows(0).Item("wastage")
                    Me.TXT_INPUT_DATE.Value = dt.Rows(0).Item("input_date")
                    Me.TXT_OUTPUT_DATE.Value = dt.Rows(0).Item("output_date")
                    Me.TXT_Pick.Text = dt.Rows(0).Item("pick")
                    Me.TXT_WeftMatching.Text = dt.Rows(0).Item("weft_matching")
                    Me.TXT_EFFICACY.Text = dt.Rows(0).Item("efficacy")
                    Me.TXT_Total_Shift_Prod.Text = dt.Rows(0).Item("total_shift_prod")
                    Me.TXT_BEAM_QTY.Text = dt.Rows(0).Item("beam_qty")
                    Me.TXT_WEFT_QTY.Text = dt.Rows(0).Item("weft_qty")
                    Me.TXT_OPERATOR2.Text = dt.Rows(0).Item("Operator_2")
                    Me.TXT_OPERATOR2.Tag = dt.Rows(0).Item("operator2")
                    Me.TXT_OPERATOR3.Text = dt.Rows(0).Item("Operator_3")
                    Me.TXT_OPERATOR3.Tag = dt.Rows(0).Item("operator3")
                    Me.TXT_QUALITY.Text = dt.Rows(0).Item("QUALITY")

                    ' After a match, focus moves to the machine number so editing starts there.
                    Me.TXT_MACHINENO.SelectAll()
                    Me.TXT_MACHINENO.Focus()

                    Me.btnDelete.Enabled = True


                Else
                    Me.TXT_BEAM_NO.Tag = 0
                End If
            Else
                ' An empty beam number shows a message and puts focus back in the box without
                ' running the lookup.
                MessageBox.Show("Beam No cannot be empty.", "TXT_BEAM_NO_Validating")
                Me.TXT_BEAM_NO.SelectAll()
                Me.TXT_BEAM_NO.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "TXT_BEAM_NO_Validating")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when a beam row is loaded, which means a Tag greater than 0. It refuses when any
    ''' takas row has a machineid equal to the beam's trnasid. Otherwise it asks for confirmation
    ''' with No as the default, deletes the machine_master row, and then resets the form.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim del As String = ""
        Try
            If Val(Me.TXT_BEAM_NO.Tag) > 0 Then
                Dim tempdata As DataSet = _Services.ExecuteQuery("select * from takas where machineid = '" & Me.TXT_BEAM_NO.Tag & "'", _CONN)
                If tempdata.Tables(0).Rows.Count = 0 Then
                    If MessageBox.Show("Are you sure you want to remove the Beam No " & Me.TXT_BEAM_NO.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        del = "Delete from machine_master where trnasid = '" & Me.TXT_BEAM_NO.Tag & "'"
                        ' The form is reset only when ExecuteQuery reports success. Otherwise the
                        ' loaded values stay on screen.
                        If _Services.ExecuteQuery(del, True, _CONN) Then
                            Me.btnDelete.Enabled = False
                            ClearCtrls()
                            ' SetCtrls runs after ClearCtrls, so its values win: Beam In
                            ' Production ends as "" and the production quantity box is disabled
                            ' again. Quality is cleared separately because neither method resets
                            ' it.
                            SetCtrls()
                            Me.TXT_QUALITY.Text = ""
                        End If
                    End If
                Else
                    MessageBox.Show("Entries are present in Loom Production." & vbCrLf & "Please delete the entries from Loom Production", "Message")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnDelete_Click")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Enter with no modifiers in either date editor moves focus to the next control.
    ''' </summary>
    Private Sub TXT_INPUT_DATE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TXT_INPUT_DATE.KeyDown, TXT_OUTPUT_DATE.KeyDown
        Try
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "TXT_INPUT_DATE_KeyDown")
        End Try
    End Sub

End Class
