' Manages the account list and entry parts of the account master form: a live, prefix-matched
' account list, keyboard navigation, choosing a party group or agent, GSTIN lookups, and clearing
' the form. Typing in the account, party group or agent box calls LoadAccountsInList, which
' queries accountmaster and fills FLX_ACLST. The arrow keys move its highlight through
' GridMoveUp/GridMoveDown, and Enter picks a row through SelectAnAccount or SelectForEdit. The
' _DATA_AUTO_LOADING flag, set by FillData, stops list reloads while fields are filled in code.
' ClearCtrls resets every field, Tag id and sub-grid to the new-entry state.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid

Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports System.Text.RegularExpressions
Imports GARRETRA.Common.StringFormatter
Imports GARRETRA.Common.Messg
Imports GARRETRA.Common.AdvanceFilter
Imports GARRETRA.Common.StringCipher
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Options.Interface

Partial Public Class xtraMaster
    Inherits XtraForm

    ''' <summary>
    ''' Fills FLX_ACLST with accounts whose name starts with searchText and shows or hides the list
    ''' through ShowAccountList. A blank search, an empty result or an active auto-load never
    ''' queries, and the first two hide the list. Errors are reported in a message box and the table
    ''' is disposed in all cases.
    ''' </summary>
    Private Sub LoadAccountsInList(ByVal searchText As String, ByVal SelectMode As Boolean, Optional ByVal BrokersOnly As Boolean = False)
        Dim SqlSTR As String = ""
        Dim DTbl As New DataTable
        Dim x As Integer = 0
        Dim whereCND As String = ""

        Try
            ' While FillData is writing fields in code, the EditValueChanged handlers that call
            ' this method must not reopen the list.
            If _DATA_AUTO_LOADING = True Then Exit Sub

            If searchText.Trim.Length > 0 Then
                ' Doubles backslashes and single quotes so the typed text stays inside the quoted
                ' SQL literal and is matched literally.
                Dim safeText As String = searchText.Replace("\", "\\").Replace("'", "''")

                ' Text containing "[" is usually a value copied back from the list, such as "ABC
                ' [12]". It is matched against the same "name [id]" form, so typing "ABC [1" still
                ' matches "ABC [12]".
                If searchText.Contains("[") Then
                    whereCND = " (concat(accountmaster.acname,' [',accountmaster.trnasid,']') like '" & safeText & "%') "
                Else
                    whereCND = " (accountmaster.acname like '" & safeText & "%') "
                End If

                ' The trailing % makes this a prefix match. City, group and party group names come
                ' from the joined masters and fall back to the account's own columns when no join
                ' matches. When BrokersOnly is set, only rows with ac_tr_type BRKR are kept.
                SqlSTR = "select accountmaster.trnasid as acid,concat(accountmaster.acname,' [',accountmaster.trnasid,']') as acname,accountmaster.acexiseno as gstin,concat(accountmaster.acflatno,' ',accountmaster.acstreetrd,' ',accountmaster.acothers) as add1,ifnull(citymaster.cityname,accountmaster.cityname) as city,ifnull(acgroupmaster.acgpname,accountmaster.acgpname) as acgrp,ifnull(party_grp.acname,space(1)) as party_grp from accountmaster left join citymaster on (accountmaster.citycode=citymaster.trnasid) left join acgroupmaster on (acgroupmaster.trnasid=accountmaster.actypegrpid) left join accountmaster party_grp on (party_grp.trnasid=accountmaster.acgrpid) where " & whereCND & IIf(BrokersOnly = True, " and (accountmaster.ac_tr_type ='BRKR') ", "") & "order by accountmaster.acname;"
                DTbl = _COMN.GetData(SqlSTR, _CONN, False)
                ' Row 0 is the grid's header row, so 5 results need 6 rows and data fills rows 1
                ' to 5.
                FLX_ACLST.Rows.Count = DTbl.Rows.Count + 1

                With DTbl
                    If .Rows.Count > 0 Then
                        With FLX_ACLST
                            .BeginUpdate()

                            For Each ROW As DataRow In DTbl.Rows
                                x += 1
                                .Item(x, _flxCol.acname) = ROW.Item("acname")
                                .Item(x, _flxCol.gstin) = ROW.Item("gstin")
                                .Item(x, _flxCol.add) = ROW.Item("add1")
                                .Item(x, _flxCol.city) = ROW.Item("city")
                                .Item(x, _flxCol.acgrp) = ROW.Item("acgrp")
                                .Item(x, _flxCol.p_grp) = ROW.Item("party_grp")
                                .Item(x, _flxCol.acid) = ROW.Item("acid")
                            Next

                            .EndUpdate()

                            ' Highlights the first data row so Enter picks the best match straight
                            ' away.
                            .Row = 1

                            ShowAccountList(True, SelectMode, BrokersOnly)
                        End With
                    Else
                        ' An empty result hides the list instead of showing an empty grid.
                        ShowAccountList(False, SelectMode, False)
                    End If
                End With
            Else
                ShowAccountList(False, SelectMode, False)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccountsInList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DTbl) Then DTbl.Dispose()
        End Try
    End Sub

    Private Sub CMB_ACGRP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_ACGRP.KeyPress

        ' Key code 13 is Enter. It moves focus from the group combo to the account name box.
        If Asc(e.KeyChar) = 13 Then
            TXT_ACCOUNT.SelectAll()
            TXT_ACCOUNT.Focus()
        End If
    End Sub

    Private Sub CMB_ACGRP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ACGRP.SelectedIndexChanged
        SetAccountGroupData()
    End Sub

    Private Sub LNK_SRCH_PINCD_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles LNK_SRCH_PINCD.OpenLink
        SearchPINCode()
    End Sub

    Private Sub LNK_CHKONLINE_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles LNK_CHKONLINE.OpenLink
        CheckGSINOnline()
    End Sub

    ''' <summary>
    ''' Asks the background worker to fetch details for the typed GSTIN. The request runs only when
    ''' the link is enabled, the GSTIN passes validation and the GSTIN differs from the one already
    ''' held in _dTble.
    ''' </summary>
    Private Sub CheckGSINOnline()
        ' Moves focus onto the link first, so the GSTIN box loses focus before the lookup starts.
        LNK_CHKONLINE.Select()
        LNK_CHKONLINE.Focus()

        If LNK_CHKONLINE.Enabled = True Then
            If _COMN.ValidateGSTIN(TXT_GSTIN.Text) = True Then
                ' If _dTble already holds a result for this same GSTIN, comparing trimmed and
                ' upper-cased text, nothing is fetched again.
                If Not (_dTble IsNot Nothing AndAlso _dTble.Rows.Count > 0 AndAlso _dTble.Columns.Contains("gstin") AndAlso TXT_GSTIN.Text.Trim.ToUpper = _dTble.Rows(0).Item("gstin").ToString.ToUpper.Trim) Then
                    ' Calling RunWorkerAsync on a busy BackgroundWorker throws, so a second click
                    ' during a lookup is ignored.
                    If BckgrndWkr_GSTIN.IsBusy = False Then
                        ' Hides the response link and its label until the new result arrives.
                        LNK_WEBRESPO.Visible = False
                        LBL_REP_KEY.Visible = False
                        BckgrndWkr_GSTIN.RunWorkerAsync()
                    End If

                End If
            Else
                XtraMessageBox.Show("Invalid GSTIN.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_GSTIN.SelectAll()
                TXT_GSTIN.Focus()
            End If
        End If
    End Sub

    Private Sub TrackGSTReturnOnline()

        ' Starts the return-tracking worker only when it is idle, since a busy worker cannot be
        ' started again.
        If BckgrndWkr_Track_Return.IsBusy = False Then
            BckgrndWkr_Track_Return.RunWorkerAsync()
        End If
    End Sub

    Private Sub LNK_WEBRESPO_Click(sender As Object, e As EventArgs) Handles LNK_WEBRESPO.Click
        FillData()
    End Sub

    ''' <summary>
    ''' Copies fetched GSTIN details into the form: online data when the online-check link is
    ''' enabled, offline data otherwise. It returns early when HitCheck reports that this GSTIN was
    ''' already filled. _DATA_AUTO_LOADING is raised during the copy, so text changes do not trigger
    ''' account list lookups.
    ''' </summary>
    Private Sub FillData()
        If HitCheck() = True Then Exit Sub

        _DATA_AUTO_LOADING = True

        If LNK_CHKONLINE.Enabled = True Then
            FillOnlineData()
        Else
            FillOfflineData()
        End If

        _DATA_AUTO_LOADING = False
    End Sub

    ''' <summary>
    ''' Checking whether present GSTIN is already fetched
    ''' </summary>
    ''' <returns>True if already present. False if not</returns>
    Private Function HitCheck() As Boolean
        ' Returns True when _dTble has rows and the GSTIN box still equals the GSTIN recorded in
        ' its Tag, meaning the data was already applied. Otherwise it records the fetched GSTIN in
        ' the Tag, so the next call for the same value returns True. Any exception, such as a
        ' missing table, is reported and the result stays False.
        HitCheck = False

        Try
            If _dTble.Rows.Count > 0 Then
                If TXT_GSTIN.Text.Trim.ToUpper = TXT_GSTIN.Tag.ToString.ToUpper.Trim Then
                    HitCheck = True
                Else
                    TXT_GSTIN.Tag = _dTble.Rows(0).Item("gstin")
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[HitCheck]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens the account group form and, when it returns a new group, reloads CMB_ACGRP and selects
    ''' that group by its ag_name. The reload comes first so the new name exists in the list before
    ''' it is set.
    ''' </summary>
    Private Sub NewAccountGroup()
        If LNK_NEWGRP.Enabled = False Then Exit Sub

        Dim ACGRP_DTBL As New DataTable
        Dim FRM_ACGRP As New xtraAccountGrp

        Try
            ACGRP_DTBL = FRM_ACGRP.xShow(MdiParent, _CONN)

            If ACGRP_DTBL.Rows.Count > 0 Then
                _CTRLBIND.SetACGroupCmbList(CMB_ACGRP, _CONN, False, TextEditStyles.DisableTextEditor)
                CMB_ACGRP.Text = ACGRP_DTBL.Rows(0).Item("ag_name")
            End If

            TXT_ACCOUNT.SelectAll()
            TXT_ACCOUNT.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[NewAccountGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(ACGRP_DTBL) Then ACGRP_DTBL.Dispose()
            ' Only releases the local reference to the group form.
            If Not IsNothing(FRM_ACGRP) Then FRM_ACGRP = Nothing
        End Try
    End Sub

    Private Sub LNK_NEWGRP_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles LNK_NEWGRP.OpenLink
        NewAccountGroup()
    End Sub

    Private Sub TXT_GSTIN_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TXT_GSTIN.Validating
    End Sub

    Private Sub CMB_ACGRP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMB_ACGRP.Validating
        ' The account code is regenerated whenever the group combo loses focus, since
        ' GenerateAccountCode may depend on the chosen group.
        TXT_ACCODE.Text = GenerateAccountCode()
    End Sub

    Private Sub TXT_ACCOUNT_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_ACCOUNT.KeyDown

        ' Up and Down without modifiers move the list highlight while typing continues in the box;
        ' Handled stops the editor from acting on the key itself. Enter hands the highlighted row
        ' to SelectForEdit.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
            e.Handled = True
            GridMoveUp()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
            e.Handled = True
            GridMoveDown()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            SelectForEdit()
        Else
            'SKIP
        End If
    End Sub

    Private Sub GridMoveUp()
        Try
            If GBOX_ACLIST.Visible = True Then
                With FLX_ACLST
                    ' Stops at row 1 so the header row 0 is never selected.
                    If .Row > 1 Then .Row = .Row - 1
                End With
            End If
        Catch ex As Exception
            'SKIP 
        End Try
    End Sub

    Private Sub GridMoveDown()
        Try
            If GBOX_ACLIST.Visible = True Then
                With FLX_ACLST
                    ' Stops at the last data row, Rows.Count - 1.
                    If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                End With
            End If
        Catch ex As Exception
            'SKIP
        End Try
    End Sub

    Private Sub TXT_ACCOUNT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TXT_ACCOUNT.Validating

        ' A blank name leaves the existing code untouched.
        If TXT_ACCOUNT.Text.Trim.Length > 0 Then TXT_ACCODE.Text = GenerateAccountCode()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' The button caption is the mode flag: "Cancel [F9]" clears the form and turns the button
        ' back into Close. In add-agent mode ClearCtrls sets the caption to "Cancel [Esc]", which
        ' does not match here, so a click closes the form.
        If BTN_CLOSE.Text = "Cancel [F9]" Then
            ClearCtrls()

            BTN_CLOSE.Text = "Close [F9]"
        Else
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into new-entry mode: edit flags off, sub-grid checks cleared, Tags holding
    ''' selected ids reset to 0, text emptied, numeric boxes zeroed and combos set to their
    ''' defaults, with focus on the GSTIN box. In add-agent mode the account type is preset to
    ''' broker. Otherwise the lock checkbox is enabled only when a master password exists.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            TXT_ACCOUNT.EnterMoveNextControl = False
            _EDITMODE = False
            _BLOCK_CLICK = False
            SubListGrid()

            BTN_CANCEL_EDT.Visible = False
            LNK_WEBRESPO.Visible = False
            LBL_REP_KEY.Visible = False

            ' An empty Tag makes the next HitCheck treat any fetched GSTIN as new.
            TXT_GSTIN.Tag = ""
            ' Tag 0 on these boxes means no account, party group or agent id is selected.
            TXT_ACCOUNT.Tag = 0
            TXT_ACCODE.Tag = 0
            TXT_PARTYGRP.Tag = 0
            TXT_AGENT.Tag = 0
            GBOX_DHARA.Tag = 0
            GBOX_PCK_PERC.Tag = 0

            TXT_GSTIN.Text = ""
            TXT_ACCOUNT.Text = ""
            TXT_ACCODE.Text = ""
            TXT_PARTYGRP.Text = ""
            TXT_DOS_CD.Text = ""
            CMB_BUILDG.Text = ""
            CMB_STREET.Text = ""
            CMB_LOCA.Text = ""
            CMB_DISTRCT.Text = ""
            CMB_CITY.Text = ""
            CMB_STATE.Text = ""
            TXT_PINCD.Text = ""
            TXT_AGENT.Text = ""
            CMB_TRANSPO.Text = ""
            TXT_TRNASP_GSTIN.Text = ""
            TXT_PERSON.Text = ""
            TXT_ADHAR.Text = ""
            TXT_MOBILE.Text = ""

            TXT_PHONE.Text = ""
            TXT_EMAIL.Text = ""
            CMB_STATUS.SelectedIndex = 0
            CMB_REF_ITEM.Text = ""
            TXT_RMK_TERMS.Text = ""
            CMB_COMM_ON.SelectedIndex = 1
            CMB_STK_CAL_MOD.SelectedIndex = 0

            CHK_MAIN_ADDRESS.Enabled = False
            CHK_MAIN_ADDRESS.Checked = False
            CHK_COMPOSITION.Checked = False
            CHK_FORCE_SMS.Checked = False
            CHK_COMM_GST.Checked = False
            CHK_LOCK_AC.Checked = False

            If _ADD_NEW_AGENT = True Then
                _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, AC_TR_TYPES.BRKR)
                BTN_CLOSE.Text = "Cancel [Esc]"
            Else
                If _COMN.IsMasterPasswordSet(_CONN) Then
                    CHK_LOCK_AC.Enabled = True
                    CHK_LOCK_AC.Text = "&Lock this Account [Authentication required]"
                Else
                    CHK_LOCK_AC.Enabled = False
                    CHK_LOCK_AC.Text = "&Lock this Account [Master password not set]"
                End If

                BTN_CLOSE.Text = "Close [F9]"
            End If

            TXT_PAN.Text = ""
            TXT_TAN.Text = ""
            TXT_STIN.Text = ""
            TXT_CTIN.Text = ""
            TXT_TDS_PERC.Text = 0.0
            TXT_DIS_PERC.Text = 0.0
            TXT_INT_PERC.Text = 0.0
            TXT_DAYS_LMIT.Text = 0.0
            TXT_SDAYS_PERC.Text = 0.0
            CMB_RATE_LVL.SelectedIndex = 0
            CHK_COMM_PAY.Checked = False
            CMB_DOC_BY.Text = ""
            CMB_COURIER.Text = ""
            CMB_HASTE.Text = ""
            CMB_HASTE.Text = ""
            CMB_AREA.Text = ""
            TXT_BUS_MOD.Text = ""
            TXT_NTRADE.Text = ""
            TXT_RESIDI_ADD.Text = ""
            TXT_CR_LIMIT.Text = 0.0
            TXT_RG_PERC.Text = 0.0
            TXT_PCK_AMT.Text = 0.0
            TXT_PCK_PERC.Text = 0.0
            TXT_DHARA.Text = 0.0
            TXT_AMT.Text = 0.0
            TXT_DAYS_SMS.Text = 0.0
            TXT_DAYS_SMS.Text = 0.0
            CMB_STK_TYPE.Text = ""
            TXT_STK_AC_ALIS.Text = ""
            CMB_COMM_MOD.SelectedIndex = 0
            TXT_LIMT.Text = 0.0
            TXT_LIMT.Text = 0.0
            TXT_LIMT_NAME.Text = ""
            TXT_BANK01.Text = ""
            TXT_IFSC01.Text = ""
            TXT_ACNO01.Text = ""
            TXT_BANK02.Text = ""
            TXT_IFSC02.Text = ""
            TXT_ACNO02.Text = ""
            TXT_RD_AMT.Text = 0.0
            TXT_SP_DISC.Text = 0.0
            TXT_OWNER.Text = ""
            CHK_ECOMRCE.Checked = False
            TXT_FLD_RATE.Text = 0.0
            CmbInvLayout.SelectedIndex = 0
            TXT_BOXLESS.Text = 0.0
            TXT_TCS_RATE.Text = 0.0
            TXT_WAPMOB.Text = 0.0
            TXT_DISP_TO.Text = ""
            CMB_RETAILCB.SelectedIndex = 0
            cmbMsmeType.SelectedIndex = 0
            cmbBusinessType.SelectedIndex = 0
            TXT_MSME_NO.Text = ""
            TXT_MSME_DT.EditValue = Now.Date
            cmbCustomerType.SelectedIndex = 0
            txtExortCommRate.EditValue = 0


            TXT_GSTIN.SelectAll()
            TXT_GSTIN.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks the selection column in every data row of the packing-percent and dhara grids,
    ''' starting after header row 0, and cuts the return-tracking grid down to its header row.
    ''' </summary>
    Private Sub SubListGrid()
        Try
            With FLX_PCK_PERC
                For ii As Integer = 1 To .Rows.Count - 1
                    .SetCellCheck(ii, _grdcolsubs.sel, CheckEnum.Unchecked)
                    .Item(ii, _grdcolsubs.sel) = 0
                Next
            End With
            With FLX_DHARA
                For ii As Integer = 1 To .Rows.Count - 1
                    .SetCellCheck(ii, _grdcolsubs.sel, CheckEnum.Unchecked)
                    .Item(ii, _grdcolsubs.sel) = 0
                Next
            End With
            FLX_TCK_RETURN.Rows.Count = 1

        Catch ex As Exception
            XtraMessageBox.Show("[SubListGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TXT_ACCOUNT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_ACCOUNT.EditValueChanged
        ' Save is enabled only while the account name has non-blank text.
        BTN_SAVE.Enabled = (TXT_ACCOUNT.Text.Trim.Length > 0)

        ' For a new account the party group defaults to the account's own name. Setting that text
        ' raises the party group's EditValueChanged handler, after which the next line reloads the
        ' list for the account name itself.
        If _EDITMODE = False Then TXT_PARTYGRP.Text = TXT_ACCOUNT.Text

        ' SelectMode is False here, so the list serves picking an existing account to edit,
        ' through SelectForEdit on Enter.
        LoadAccountsInList(TXT_ACCOUNT.Text, False, False)
    End Sub

    Private Sub TXT_PARTYGRP_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_PARTYGRP.EditValueChanged
        If TXT_PARTYGRP.Text.Trim.Length > 0 Then
            LoadAccountsInList(TXT_PARTYGRP.Text, True, False)
        Else
            ' Clearing the party group text also clears its selected id, so a stale id is not
            ' kept.
            TXT_PARTYGRP.Tag = 0
        End If
    End Sub

    Private Sub TXT_PARTYGRP_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_PARTYGRP.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
            e.Handled = True
            GridMoveUp()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
            e.Handled = True
            GridMoveDown()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            ' Enter with text picks the highlighted account as party group; with a blank box it
            ' skips ahead to the building combo.
            If TXT_PARTYGRP.Text.Trim.Length > 0 Then
                SelectAnAccount()
            Else
                CMB_BUILDG.SelectAll()
                CMB_BUILDG.Focus()
            End If
        Else
            'SKIP
        End If
    End Sub

    Private Sub TXT_AGENT_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_AGENT.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
            e.Handled = True
            GridMoveUp()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
            e.Handled = True
            GridMoveDown()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            ' Enter with text picks the highlighted account as agent; with a blank box it skips
            ' ahead to the transport combo.
            If TXT_AGENT.Text.Trim.Length > 0 Then
                SelectAnAccount()
            Else
                CMB_TRANSPO.SelectAll()
                CMB_TRANSPO.Focus()
            End If
        Else
            'SKIP
        End If
    End Sub

    ''' <summary>
    ''' Copies the highlighted list row into whichever box has focus, as "name [id]" text and the id
    ''' in Tag, then tabs onward. When the list is hidden it only tabs.
    ''' </summary>
    Private Sub SelectAnAccount()
        Dim intRowId As Integer = 0

        Try
            If GBOX_ACLIST.Visible = True Then
                ' The focused control is the inner text box of the editor, so its Parent's name
                ' identifies which field is active.
                If TypeOf Me.ActiveControl Is TextBoxMaskBox Then
                    Select Case Me.ActiveControl.Parent.Name.ToUpper
                        Case "TXT_PARTYGRP"
                            With FLX_ACLST
                                If .Row >= 1 Then
                                    Me.ActiveControl.Parent.Text = .Item(.Row, _flxCol.acname)
                                    Me.ActiveControl.Parent.Tag = .Item(.Row, _flxCol.acid)
                                    ' Loads the chosen party group's own data before the list is
                                    ' hidden and focus moves on.
                                    LoadPartyGroupData(Me.ActiveControl.Parent.Tag)

                                    ShowAccountList(False, False, False)

                                    SendKeys.Send("{TAB}")
                                Else
                                    ' Row 0 is the header, so no valid row is highlighted; the id
                                    ' is cleared and the user is warned.
                                    Me.ActiveControl.Parent.Tag = 0
                                    XtraMessageBox.Show("Invalid selection of party group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End With
                        Case "TXT_AGENT"
                            With FLX_ACLST
                                If .Row >= 1 Then
                                    Me.ActiveControl.Parent.Text = .Item(.Row, _flxCol.acname)
                                    Me.ActiveControl.Parent.Tag = .Item(.Row, _flxCol.acid)

                                    SendKeys.Send("{TAB}")
                                Else
                                    Me.ActiveControl.Parent.Tag = 0
                                    XtraMessageBox.Show("Invalid selection of agent.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End With
                    End Select
                End If
            Else
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAnAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
