' Handles data entry on the account master form: it fills address and broker fields from a chosen
' party group, reacts to typing and Enter keys to move focus between fields, and keeps the dharā
' and packing-percentage grids to a single ticked row. It also switches between the entry tabs and
' the browse tab, and validates an entry before saving. LoadPartyGroupData, ValidateGSTIN and
' GetAccountMasterID all read through _COMN using the shared connection _CONN. Failures are shown
' in a message box tagged with the method name rather than thrown, so callers only see a default
' return value.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Reflection

Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Load Data"
    ''' <summary>
    ''' Copies one account's address, contact, transport, haste, area and broker details into this
    ''' form's controls. It does not save anything, so the copied values only persist if the user
    ''' later saves.
    ''' </summary>
    Private Sub LoadPartyGroupData(ByVal accountid As Integer)
        Dim str_select As String = ""
        Dim dt1 As New DataTable
        Try
            ' In edit mode the user must confirm, because the copy overwrites values already
            ' loaded. No is the default button, so pressing Enter cancels.
            If _EDITMODE = True Then
                If DevExpress.XtraEditors.XtraMessageBox.Show("Account is in edit mode." & vbCrLf & "Are you sure you want to fill details with this party group data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Return
            End If
            ' Each lookup join is wrapped in ifnull(...,space(1)), so a missing city, state, area,
            ' transporter, haste or broker yields a single space instead of DBNull. A missing
            ' broker id yields 0.
            str_select = "select accountmaster.trnasid as id,accountmaster.acname,accountmaster.acflatno,accountmaster.acstreetrd,accountmaster.acothers,accountmaster.district,accountmaster.acpin as pin," & _
                "accountmaster.remark as remark,accountmaster.acphone as phone,accountmaster.mobile as mobno,accountmaster.item as items,accountmaster.percentage as brperc," & _
                "ifnull(citymaster.cityname,space(1)) as city,ifnull(statemaster.stname,space(1)) as state,ifnull(areamaster.areaname,space(1)) as areas," & _
                "ifnull(transportermaster.trnsname,space(1)) as transport,ifnull(hastemaster.hastedesc,space(1)) as haste,ifnull(br.acname,space(1)) as broker,ifnull(br.trnasid,0) as brokerid " & _
                "from accountmaster " & _
                "left join citymaster on (citymaster.trnasid=accountmaster.citycode) " & _
                "left join statemaster on (statemaster.trnasid=accountmaster.acstate) " & _
                "left join areamaster on (areamaster.trnasid=accountmaster.areacode) " & _
                "left join transportermaster on (transportermaster.trnasid=accountmaster.trnsprtrcode) " & _
                "left join hastemaster on (hastemaster.trnasid=accountmaster.hastecode) " & _
                "left join accountmaster br on (br.trnasid=accountmaster.acbrokercode) " & _
                "where (accountmaster.trnasid=" & accountid & ");"
            ' The filter is on the primary id, so at most one row is expected. With no rows the
            ' loop never runs and the controls keep their current values.
            dt1 = _COMN.GetData(str_select, _CONN, False)
            For Each dr1 As DataRow In dt1.Rows
                Me.TXT_PARTYGRP.Text = dr1!acname
                ' The party group's id is kept in the Tag, and its name is shown as text.
                Me.TXT_PARTYGRP.Tag = dr1!id
                Me.CMB_BUILDG.Text = dr1!acflatno
                Me.CMB_STREET.Text = dr1!acstreetrd
                Me.CMB_LOCA.Text = dr1!acothers
                Me.CMB_DISTRCT.Text = dr1!district
                Me.CMB_CITY.Text = dr1!city
                Me.CMB_STATE.Text = dr1!state
                Me.TXT_PINCD.Text = dr1!pin
                Me.TXT_AGENT.Text = dr1!broker
                ' The broker id travels in the Tag alongside the broker name, as
                ' TXT_AGENT_EditValueChanged also expects.
                Me.TXT_AGENT.Tag = dr1!brokerid
                Me.CMB_REF_ITEM.Text = dr1!items
                Me.TXT_RMK_TERMS.Text = dr1!remark
                Me.TXT_PHONE.Text = dr1!phone
                Me.TXT_MOBILE.Text = dr1!mobno
                Me.CMB_TRANSPO.Text = dr1!transport
                Me.CMB_HASTE.Text = dr1!haste
                Me.CMB_AREA.Text = dr1!areas
                Me.TXT_SDAYS_PERC.Text = dr1!brperc
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPartyGroupData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed whether the load succeeds or fails.
            If IsNothing(dt1) = False Then dt1.Dispose()
        End Try
    End Sub
#End Region

#Region "Broker Module"
    ''' <summary>
    ''' Every edit to non-blank text re-runs the account lookup with the typed text. Blank text only
    ''' clears the stored broker id to 0, so a cleared name never keeps an old id.
    ''' </summary>
    Private Sub TXT_AGENT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_AGENT.EditValueChanged
        If TXT_AGENT.Text.Trim.Length > 0 Then
            LoadAccountsInList(TXT_AGENT.Text, True, True)
        Else
            TXT_AGENT.Tag = 0
        End If
    End Sub
    Private Sub LNK_NEW_AGENT_OpenLink(sender As Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles LNK_NEW_AGENT.OpenLink
        NewAgent()
    End Sub
    ''' <summary>
    ''' Opens a second instance of this form on the same database in agent mode (the last ShowGUI
    ''' argument is True). It copies the first returned row's agent name and id into TXT_AGENT, then
    ''' moves focus on to the transporter field. It does nothing while the link is disabled.
    ''' </summary>
    Private Sub NewAgent()
        Dim dt1 As DataTable
        If LNK_NEW_AGENT.Enabled = True Then
            Try
                Me.Cursor = Cursors.WaitCursor
                Dim agent As New xtraMaster(_DBNAME)
                dt1 = agent.ShowGUI(MdiParent, _COID, _USERID, _CONATURE, _ACYEAR, True)
                ' An empty result, such as the user closing without saving, leaves the broker
                ' fields untouched.
                If dt1.Rows.Count > 0 Then
                    TXT_AGENT.Text = dt1.Rows(0)!agent
                    TXT_AGENT.Tag = dt1.Rows(0)!agentid
                End If
                ' The account list is hidden afterwards whether or not an agent was returned.
                ShowAccountList(False, False, False)
                CMB_TRANSPO.SelectAll()
                CMB_TRANSPO.Focus()
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[NewAgent]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dt1 = Nothing
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub CMB_TRANSPO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_TRANSPO.SelectedIndexChanged
        SetTransporterGSTIN()
    End Sub
    Private Sub TXT_LIMT_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_LIMT_DT.KeyPress
        ' Keys.Enter has the value 13, the same as the carriage-return character, so comparing Asc
        ' of the key character against it detects Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            TXT_LIMT_NAME.SelectAll()
            TXT_LIMT_NAME.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Ticking the box copies building, street, locality, city and state into the residence
    ''' address, joined by single spaces (blank parts leave double spaces), and locks that box. The
    ''' text is copied once, when ticked. Unticking unlocks the box and empties it.
    ''' </summary>
    Private Sub CHK_MAIN_ADD_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_MAIN_ADDRESS.CheckedChanged
        If CHK_MAIN_ADDRESS.Checked = True Then
            TXT_RESIDI_ADD.Enabled = False
            TXT_RESIDI_ADD.Text = CMB_BUILDG.Text & " " & _
                CMB_STREET.Text & " " & _
                CMB_LOCA.Text & " " & _
                CMB_CITY.Text & " " & _
                CMB_STATE.Text
        Else
            TXT_RESIDI_ADD.Enabled = True
            TXT_RESIDI_ADD.Text = ""
        End If
    End Sub
    Private Sub CMB_BUILDG_TextChanged(sender As Object, e As EventArgs) Handles CMB_BUILDG.TextChanged
        ' The main-address option is offered only while the building field holds non-blank text.
        CHK_MAIN_ADDRESS.Enabled = Me.CMB_BUILDG.Text.Trim.Length > 0
    End Sub
#End Region

#Region "GSTIN"
    Private Sub BTN_BROWSE_Click(sender As Object, e As EventArgs) Handles BTN_BROWSE.Click
        ' The mode is chosen by comparing the button's caption with the exact string "Edit
        ' [Ctrl+F]". Any change to either caption string must be made in both branches.
        If BTN_BROWSE.Text = "Edit [Ctrl+F]" Then
            ' In browse mode the button takes the close button's place, and save and close are
            ' hidden. Only the browse tab stays visible.
            BTN_BROWSE.Location = BTN_CLOSE.Location
            BTN_BROWSE.Text = "Back [Esc]"
            BTN_SAVE.Visible = False
            BTN_CLOSE.Visible = False
            TP_BROWSE.PageVisible = True
            TP_HOME.PageVisible = False
            TP_OTHER.PageVisible = False
            SetBrowseData()
            TB_CTRL.SelectedTabPage = TP_BROWSE
        Else
            ' Returning restores a fixed left position of 750 rather than the location the button
            ' had before.
            BTN_BROWSE.Left = 750
            BTN_BROWSE.Text = "Edit [Ctrl+F]"
            TP_BROWSE.PageVisible = False
            TP_HOME.PageVisible = True
            TP_OTHER.PageVisible = True
            BTN_SAVE.Visible = True
            BTN_CLOSE.Visible = True
            TB_CTRL.SelectedTabPage = TP_HOME
        End If
    End Sub
    Private Sub TXT_GSTIN_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_GSTIN.EditValueChanged
        ' Non-blank GSTIN text enables the online check link. Clearing it also resets the stored
        ' Tag, the result label and the web response text.
        If TXT_GSTIN.Text.Trim.Length > 0 Then
            Me.LNK_CHKONLINE.Enabled = True
        Else
            TXT_GSTIN.Tag = ""
            Me.LBL_REP_KEY.Visible = False
            Me.LNK_WEBRESPO.Text = ""
        End If
    End Sub
#End Region

#Region "Grid Events"
    ''' <summary>
    ''' The sel column works as a single choice. Ticking a row unticks every other data row from row
    ''' 1 onward and copies that row's rate into TXT_DHARA. For example, ticking a row whose rate
    ''' shows "2.5" sets TXT_DHARA to 2.5. Unticking sets the field to 0.
    ''' </summary>
    Private Sub FLX_DHARA_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_DHARA.AfterEdit
        If e.Col = _grdcolsubs.sel Then
            If FLX_DHARA.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                For rw As Integer = 1 To (FLX_DHARA.Rows.Count - 1)
                    If rw <> e.Row Then
                        FLX_DHARA.SetCellCheck(rw, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    Else
                        TXT_DHARA.Text = Val(FLX_DHARA.GetDataDisplay(e.Row, _grdcolsubs.rate))
                    End If
                Next
            Else
                TXT_DHARA.Text = 0
            End If
        ElseIf e.Col = _grdcolsubs.rate Then
            ' A rate edited to zero or below calls ShowDharaList with False.
            If Val(FLX_DHARA.GetDataDisplay(e.Row, e.Col)) <= 0 Then ShowDharaList(False)
        End If
    End Sub
    ''' <summary>
    ''' Same single-choice logic as the dharā grid, feeding TXT_PCK_PERC from the ticked row's rate.
    ''' </summary>
    Private Sub FLX_PCK_PERC_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PCK_PERC.AfterEdit
        If e.Col = _grdcolsubs.sel Then
            If FLX_PCK_PERC.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                For rw As Integer = 1 To (FLX_PCK_PERC.Rows.Count - 1)
                    If rw <> e.Row Then
                        FLX_PCK_PERC.SetCellCheck(rw, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    Else
                        TXT_PCK_PERC.Text = Val(FLX_PCK_PERC.GetDataDisplay(e.Row, _grdcolsubs.rate))
                    End If
                Next
            Else
                TXT_PCK_PERC.Text = 0
            End If
        ElseIf e.Col = _grdcolsubs.rate Then
            If Val(FLX_PCK_PERC.GetDataDisplay(e.Row, e.Col)) <= 0 Then ShowPackingPercList(False)
        End If
    End Sub
    ''' <summary>
    ''' Enter without modifiers opens the packing list when the field is read-only, and otherwise
    ''' moves on to the dharā field. Together with TXT_DHARA_KeyDown this forms the entry chain from
    ''' packing percentage to dharā to amount.
    ''' </summary>
    Private Sub TXT_PCK_PERC_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_PCK_PERC.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                If TXT_PCK_PERC.Properties.ReadOnly = True Then
                    ShowPackingPercList(True)
                Else
                    TXT_DHARA.SelectAll()
                    TXT_DHARA.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TXT_DHARA_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_DHARA.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                If Me.TXT_DHARA.Properties.ReadOnly = True Then
                    ShowDharaList(True)
                Else
                    TXT_AMT.SelectAll()
                    TXT_AMT.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any column other than rate is locked while the row's rate is zero or below. A row therefore
    ''' cannot be ticked until it has a positive rate.
    ''' </summary>
    Private Sub FLX_DHARA_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_DHARA.BeforeEdit
        If e.Col <> _grdcolsubs.rate Then
            If Val(FLX_DHARA.GetDataDisplay(e.Row, _grdcolsubs.rate)) <= 0 Then e.Cancel = True
        End If
    End Sub
    Private Sub FLX_PCK_PERC_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PCK_PERC.BeforeEdit
        If e.Col <> _grdcolsubs.rate Then
            If Val(FLX_PCK_PERC.GetDataDisplay(e.Row, _grdcolsubs.rate)) <= 0 Then e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Double-click and Enter on the grid both go through this button, so all three share one load
    ''' path. It passes 0 to LoadAccountMasterData.
    ''' </summary>
    Private Sub BTN_EDIT_Click(sender As Object, e As EventArgs) Handles BTN_EDIT.Click
        LoadAccountMasterData(0)
    End Sub
    Private Sub GRD_CTRL_DoubleClick(sender As Object, e As EventArgs) Handles GRD_CTRL.DoubleClick
        BTN_EDIT.PerformClick()
    End Sub
    Private Sub GRD_CTRL_KeyDown(sender As Object, e As KeyEventArgs) Handles GRD_CTRL.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then BTN_EDIT.PerformClick()
        End If
    End Sub
#End Region

    Private Sub BTN_CANCEL_EDT_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL_EDT.Click
        ' No is the default button, so pressing Enter keeps edit mode. Confirming restores the
        ' browse button, the home tab and the "new" title, then clears the controls.
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to cancel the edit mode?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.BTN_BROWSE.Visible = True
            Me.TB_CTRL.SelectedTabPage = TP_HOME
            Me.Text = "Account - New"
            ClearCtrls()
        End If
    End Sub
    Private Sub CMB_AREA_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_AREA.KeyDown
        ' When the form is open for adding an agent, Enter here does nothing. Otherwise it jumps
        ' to the Other tab and focuses the main-address checkbox.
        If _ADD_NEW_AGENT = False Then
            If e.Control = False And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.Enter Then
                    Me.TB_CTRL.SelectedTabPage = Me.TP_OTHER
                    Me.CHK_MAIN_ADDRESS.Select()
                    Me.CHK_MAIN_ADDRESS.Focus()
                End If
            End If
        End If
    End Sub

#Region "Validation"
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, focuses
    ''' the offending control and returns False. True is returned only after every check passes. An
    ''' exception also gives False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim valid As Boolean = False
        Try
            ' The account group text must resolve to a positive id in acgroupmaster. Typed text
            ' that matches no group fails here.
            If _COMN.GetMasterID("acgroupmaster", "acgpname", CMB_ACGRP.Text, _CONN, False, "") <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Account group must be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CMB_ACGRP.SelectAll()
                CMB_ACGRP.Focus() : Return False
            End If
            Dim _TRTYPE As GARRETRA.Common.Enumerations.AC_TR_TYPES = _COMN.GetAccountTransactionType(CMB_AC_TYPES.Text)

            ' Only transaction types whose enum values fall in the range 0 to 2 require a state.
            ' Other types skip this check.
            Select Case _TRTYPE
                Case 0 To 2
                    If CMB_STATE.Text.Trim.Length = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("State must be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        CMB_STATE.SelectAll()
                        CMB_STATE.Focus() : Return False
                    End If
            End Select
            ' For an e-commerce operator, the GSTIN must pass _COMN.ValidateGSTIN.
            If CHK_ECOMRCE.Checked = True Then
                If _COMN.ValidateGSTIN(TXT_GSTIN.Text) = False Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("This is an e-Commerce Operator. GSTIN must be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_GSTIN.SelectAll()
                    TXT_GSTIN.Focus() : Return False
                End If
            End If
            valid = True
        Catch ex As Exception
            valid = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return valid
    End Function
    ''' <summary>
    ''' Returns True when a different account already holds the same GSTIN, after showing which
    ''' account has it. It returns False when the GSTIN is blank, unique, or the query fails.
    ''' </summary>
    Private Function ValidateGSTIN() As Boolean
        Dim valid As Boolean = False
        Dim str_select As String = ""
        Dim dt1 As New DataTable
        ' Val turns an empty or non-numeric Tag into 0.
        Dim trac_id As Long = Val(TXT_ACCOUNT.Tag)
        Dim err_msg As String = ""
        Dim exisegst As String = TXT_GSTIN.Text.Trim

        Try
            If exisegst.Trim.Length > 0 Then
                ' Excluding the current account's own id stops a re-saved account from matching
                ' itself. The GSTIN text is escaped before being placed in the SQL.
                str_select = "select acexiseno,acname from accountmaster where (trnasid<>" & trac_id & ") and (acexiseno='" & MySqlHelper.EscapeString(exisegst) & "');"
                dt1 = _COMN.GetData(str_select, _CONN, False)
                If dt1.Rows.Count > 0 Then
                    valid = True
                    err_msg = "Duplicate GSTIN." & vbCrLf & "GSTIN already exists with " & dt1.Rows(0)!acname & "."
                    DevExpress.XtraEditors.XtraMessageBox.Show(err_msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateGSTIN]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt1) = False Then dt1.Dispose()
        End Try
        Return valid
    End Function
#End Region

    ''' <summary>
    ''' Returns the larger of the highest trnasid values reported by GetMaxNo for this year's
    ''' accountmaster and the linked year's accountmaster. The linked year's database name is passed
    ''' back through NextYearDatabase.
    ''' </summary>
    Private Function GetAccountMasterID(ByRef NextYearDatabase As String) As Long
        Dim new_acid As Long = 0, mx_cur_yr As Long = 0, mx_next_yr As Long = 0
        Dim prv_tr_db As String = ""
        Try
            ' For example, with 120 here and 135 in the next-year database, the result is 135.
            mx_cur_yr = _COMN.GetMaxNo("accountmaster", "trnasid", _CONN, "")
            NextYearDatabase = _COMN.GetNextYearDatabase(_DBNAME, _CONN)
            ' With no next-year database, the previous year's database is used instead, and its
            ' name is written back to NextYearDatabase. With neither, the current year's value is
            ' returned alone, and NextYearDatabase keeps what GetNextYearDatabase returned.
            If NextYearDatabase.Trim.Length = 0 Then
                prv_tr_db = _COMN.GetPreviousYearDatabase(_DBNAME, _CONN)
                If prv_tr_db.Trim.Length = 0 Then
                    new_acid = mx_cur_yr
                Else
                    NextYearDatabase = prv_tr_db
                    mx_next_yr = _COMN.GetMaxNo(prv_tr_db & ".accountmaster", "trnasid", _CONN, "")
                    If mx_cur_yr >= mx_next_yr Then new_acid = mx_cur_yr
                    If mx_cur_yr < mx_next_yr Then new_acid = mx_next_yr
                End If
            Else
                mx_next_yr = _COMN.GetMaxNo(NextYearDatabase & ".accountmaster", "trnasid", _CONN, "")
                If mx_cur_yr >= mx_next_yr Then new_acid = mx_cur_yr
                If mx_cur_yr < mx_next_yr Then new_acid = mx_next_yr
            End If
        Catch ex As Exception
            ' Any failure returns 0 after showing the error.
            new_acid = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAccountMasterID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return new_acid
    End Function
End Class
