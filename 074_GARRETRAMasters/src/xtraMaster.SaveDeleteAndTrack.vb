' Handles saving, deleting and GST-return tracking for the account master form. A save may first
' require a password, then validates and writes the master record. A new agent is handed back as a
' row and the form closes. Otherwise the save rewrites the account's rate sub-rows from two
' parallel grids and can push address fields to the rest of its group. A delete goes ahead only
' when the selected browse row's id appears in none of the checked transaction columns. The
' tracking page opens only after the selected row gives a positive id and a GSTIN that passes
' validation.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Public Delegate Sub GetWebResponseDelegate(ByVal text As String, ByVal err As Boolean)
    Public Delegate Sub ShowProgressDelegate(ByVal visibility As Boolean, ByVal track As Boolean)
    ''' <summary>
    ''' Column indexes into FLX_ACLST, read through the _flxCol instance; SelectForEdit uses acid,
    ''' acname and city.
    ''' </summary>
    Private Structure flxCol
        Dim acname As Integer
        Dim gstin As Integer
        Dim add As Integer
        Dim city As Integer
        Dim acgrp As Integer
        Dim p_grp As Integer
        Dim acid As Integer
    End Structure
    ''' <summary>
    ''' Column indexes applied to both FLX_DHARA and FLX_PCK_PERC, so both grids must keep their
    ''' check and rate columns at the same positions.
    ''' </summary>
    Private Structure grdcolsubs
        Dim srno As Integer
        Dim sel As Integer
        Dim rate As Integer
    End Structure
    Private Structure grdcoltrack
        Dim rtntype As Integer
        Dim dof As Integer
        Dim ret_prd As Integer
        Dim arn As Integer
        Dim mof As Integer
        Dim status As Integer
    End Structure

#Region "[rates subs]"
    ''' <summary>
    ''' Replaces every acmst_sub row of the account: it deletes them all, then inserts one row for
    ''' each data row of FLX_DHARA (row 0 is the header), pairing it with the same-numbered row of
    ''' FLX_PCK_PERC. Values are appended in column-index order, so the insert's column list only
    ''' lines up when srno &lt; sel &lt; rate.
    ''' </summary>
    Private Sub SaveRateSubList(ByVal accountMasterid As Integer)
        Dim str = ""
        Dim extractStr = ""
        Dim dltQry = ""
        Dim mAlist As ArrayList = New ArrayList
        Try
            ' Runs only while TXT_DHARA is read-only; when it is editable, the existing sub-rows
            ' are left untouched.
            If TXT_DHARA.Properties.ReadOnly = False Then Exit Sub
            dltQry = "delete from acmst_sub where (acid=" & accountMasterid & "); commit;"
            ' If the delete fails, nothing is inserted, so the old sub-rows stay as they were.
            If _COMN.ExecuteQry(dltQry, _CONN) = False Then Exit Sub
            With FLX_DHARA
                Dim r As Integer
                For r = 1 To .Rows.Count - 1
                    ' Packing values come from the same row number of the second grid; an empty
                    ' list makes the packing flag '0' and the packing rate 0.
                    mAlist = GetPackingRateCols(r)
                    For c = 0 To .Cols.Count - 1
                        Select Case c
                            Case _grdcolsubs.srno
                                ' Assignment rather than append starts a fresh value string for
                                ' each row with the next id from GetMaxNo, so this column must be
                                ' visited before sel and rate or their values are lost.
                                extractStr = _COMN.GetMaxNo("acmst_sub", "trnasid", _CONN, "").ToString & ","
                            Case _grdcolsubs.sel
                                ' The first flag written is the dhara grid's check state (ddefa);
                                ' the second is the packing grid's flag (pdefa).
                                If .GetCellCheck(r, c) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                    extractStr = extractStr & "'1',"
                                Else
                                    extractStr = extractStr & "'0',"
                                End If
                                If mAlist.Count > 0 Then
                                    If mAlist.Item(0) = "1" Then extractStr = extractStr & "'1'," Else extractStr = extractStr & "'0',"
                                Else
                                    extractStr = extractStr & "'0',"
                                End If

                            Case _grdcolsubs.rate
                                ' Val turns blank or non-numeric text into 0, so an empty rate
                                ' cell is stored as 0 rather than breaking the statement.
                                extractStr = extractStr & (Val(.GetDataDisplay(r, c))).ToString & ","
                                If mAlist.Count > 0 Then
                                    extractStr = extractStr & (Val(mAlist.Item(1))).ToString & ","
                                Else
                                    extractStr = extractStr & "0,"
                                End If
                        End Select
                    Next
                    ' Drops the trailing comma and appends the account id, e.g.
                    ' "7,'1','0',12.5,3," for account 42 becomes "7,'1','0',12.5,3,42".
                    extractStr = Mid(extractStr, 1, extractStr.Length - 1) & "," & accountMasterid.ToString
                    str = "insert into acmst_sub (trnasid,ddefa,pdefa,drate,prate,acid) " &
                    "values (" & extractStr & "); commit;"
                    ' Each row is inserted and committed on its own, so a failure part-way leaves
                    ' the earlier rows in place.
                    _COMN.ExecuteQry(str, _CONN)
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SaveRateSubList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mAlist = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns a two-item list for row mrow of FLX_PCK_PERC: "1" or "0" for the check column, then
    ''' the displayed rate text. On an exception it shows the message and returns whatever was added
    ''' before the failure.
    ''' </summary>
    Private Function GetPackingRateCols(ByVal mrow As Integer) As ArrayList
        Dim mArlist As New ArrayList
        Try
            With FLX_PCK_PERC
                mArlist.Add(IIf(.GetCellCheck(mrow, _grdcolsubs.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0"))
                mArlist.Add(.GetDataDisplay(mrow, _grdcolsubs.rate))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetPackingRateCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        Return mArlist
    End Function
#End Region
    ''' <summary>
    ''' Prompts for the master password when _BLOCK_CLICK is set or the lock checkbox is ticked; a
    ''' failed or cancelled prompt stops the save. The id used by the later steps is whatever
    ''' SaveMaster leaves in accountMasterid.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim accountMasterid As Integer = 0
        With New GARRETRA.Common.xtramstpass
            If _BLOCK_CLICK Then
                If .xShow(MdiParent, _CONN, False) = False Then Exit Sub
            Else
                If CHK_LOCK_AC.Checked Then
                    If .xShow(MdiParent, _CONN, False) = False Then Exit Sub
                End If
            End If
        End With

        If ValidateEntry() = True Then
            If SaveMaster(accountMasterid) = True Then
                ' In new-agent mode, only the agent row is handed back; rate sub-rows and group
                ' data are not written before the form closes.
                If _ADD_NEW_AGENT Then
                    SetAgentOutputData(accountMasterid)
                    Close()
                Else
                    SaveRateSubList(accountMasterid)
                    UpdateGroupData(accountMasterid)
                    ' Answering Yes reloads the item reference list, clears the controls and
                    ' returns to the home tab for another entry; the default button is No, which
                    ' closes the form.
                    If XtraMessageBox.Show("Data have been saved successfully. Do you want to add more?", My.Application.Info.Title,
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        GenerateItemReferenceList()
                        ClearCtrls()
                        TB_CTRL.SelectedTabPage = TP_HOME
                    Else
                        Close()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies this account's address fields to the other accounts returned by GetGroupAccounts. It
    ''' runs only when _CONATURE starts with "AGE" (any case), the user confirms, the returned list
    ''' is not blank and its Val differs from this account's id.
    ''' </summary>
    Private Sub UpdateGroupData(ByVal acMasterid As Integer)
        Dim mQry As String = ""
        ' Both lookups run before the Try, so a failure in them reaches the caller instead of the
        ' message below.
        Dim mgstin As String = _COMN.GetGroupAccounts(acMasterid, _CONN)
        Dim areaid As Integer = _COMN.GetMasterID("areamaster", "AreaName", CMB_AREA.Text, _CONN, False, "")
        Try
            If Mid(_CONATURE, 1, 3).ToUpper = "AGE" Then
                If MessageBox.Show("Do you want to change address details of all group of this party?", My.Application.Info.Title,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' The same returned text is compared as a number here and placed inside the IN
                    ' clause later, so it is expected to be a comma-separated id list.
                    If Val(mgstin) <> acMasterid Then
                        If mgstin.Trim.Length > 0 Then

                            ' Yes also writes remark, terms and area id and upper-cases the
                            ' district; No writes only the trimmed address, phone, mobile,
                            ' district and percentage.
                            If MessageBox.Show("Do you want to Update Terms also?", My.Application.Info.Title,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                mQry = "update accountmaster set acflatno='" & MySqlHelper.EscapeString(CMB_BUILDG.Text) &
                                              "',acstreetrd='" & MySqlHelper.EscapeString(CMB_STREET.Text) & "',acothers='" & MySqlHelper.EscapeString(CMB_LOCA.Text) &
                                              "',acphone='" & MySqlHelper.EscapeString(TXT_PHONE.Text) & "',mobile='" & MySqlHelper.EscapeString(TXT_MOBILE.Text) & "',district='" & MySqlHelper.EscapeString(CMB_DISTRCT.Text.ToUpper.Trim) & "',percentage=" & Val(TXT_SDAYS_PERC.Text) & ",remark='" & MySqlHelper.EscapeString(CMB_REF_ITEM.Text) & "',acterms='" & MySqlHelper.EscapeString(TXT_RMK_TERMS.Text) & "',areacode=" & areaid &
                                              " where (trnasid in (" & mgstin & ")); commit;"
                            Else
                                mQry = "update accountmaster set acflatno='" & MySqlHelper.EscapeString(CMB_BUILDG.Text.Trim) &
                                              "',acstreetrd='" & MySqlHelper.EscapeString(CMB_STREET.Text.Trim) & "',acothers='" & MySqlHelper.EscapeString(CMB_LOCA.Text.Trim) &
                                              "',acphone='" & MySqlHelper.EscapeString(TXT_PHONE.Text.Trim) & "',mobile='" & MySqlHelper.EscapeString(TXT_MOBILE.Text.Trim) & "',district='" & MySqlHelper.EscapeString(CMB_DISTRCT.Text.Trim) & "',percentage=" & Val(TXT_SDAYS_PERC.Text) &
                                              " where (trnasid in (" & mgstin & ")); commit;"
                            End If


                            ' For debtors the update runs after one more confirmation; for
                            ' creditors it runs with no further prompt. For any other type the
                            ' built query is never executed.
                            If _Services.GetAccountTransactionType(acMasterid, _CONN) = RaldaDor.Services.ACCOUNTTRTYPES.DEBTORS Then
                                If MessageBox.Show("Do you want to change group address details?", My.Application.Info.Title,
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    _Services.ExecuteQuery(mQry, True, _CONN)
                                End If
                            ElseIf _Services.GetAccountTransactionType(acMasterid, _CONN) = RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS Then
                                _Services.ExecuteQuery(mQry, True, _CONN)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[UpdateGroupData 2]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Appends the saved account's trimmed name and id to _DTBLE_AGENT_DATA, which must already
    ''' have "agent" and "agentid" columns.
    ''' </summary>
    Private Sub SetAgentOutputData(ByVal accountMasterid As Integer)
        Dim dtr As DataRow
        Try
            dtr = _DTBLE_AGENT_DATA.NewRow
            dtr.Item("agent") = TXT_ACCOUNT.Text.Trim
            dtr.Item("agentid") = accountMasterid
            _DTBLE_AGENT_DATA.Rows.Add(dtr)
        Catch ex As Exception
            XtraMessageBox.Show("[SetAgentOutputData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the agent box calls ShowAccountList with all three flags False.
    ''' </summary>
    Private Sub TXT_AGENT_Leave(sender As Object, e As EventArgs) Handles TXT_AGENT.Leave
        ShowAccountList(False, False, False)
    End Sub
    Private Sub LNK_DHARA_LIST_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LNK_DHARA_LIST.LinkClicked
        MoveDharaSubList()
    End Sub
    ''' <summary>
    ''' Calls ShowDharaList(False), then puts the caret in TXT_AMT with its text selected so typing
    ''' replaces it.
    ''' </summary>
    Private Sub MoveDharaSubList()
        ShowDharaList(False)
        TXT_AMT.SelectAll()
        TXT_AMT.Focus()
    End Sub
    Private Sub LNK_PACKPERC_LIST_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LNK_PACKPERC_LIST.LinkClicked
        MovePackingPercSubList()
    End Sub
    ''' <summary>
    ''' Calls ShowPackingPercList(False), then moves focus to TXT_DHARA with its text selected.
    ''' </summary>
    Private Sub MovePackingPercSubList()
        ShowPackingPercList(False)
        TXT_DHARA.SelectAll()
        TXT_DHARA.Focus()
    End Sub
    Private Sub ChangePartyGroupData(ByVal accountMasterid As Integer)
        Dim str As String = ""
        Dim dt As New DataTable
        Dim msum As String = ""
        Try
            If Mid(_CONATURE, 1, 3).ToUpper = "AGE" Then
                If XtraMessageBox.Show("Do you want to change address details to all this party group??", My.Application.Info.Title,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ChangePartyGroupData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Character code 13 (Enter) moves focus to TXT_LIMT_NAME with its text selected.
    ''' </summary>
    Private Sub TXT_BILLEDT_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            TXT_LIMT_NAME.SelectAll()
            TXT_LIMT_NAME.Focus()
        End If
    End Sub
    ''' <summary>
    ''' IsAccountRemovable fills accountMasterid by reference. A False result with a positive id
    ''' means a reference was found; id 0 means no selection or an error, whose message has already
    ''' been shown. After a successful delete, SetBrowseData reloads the browse grid.
    ''' </summary>
    Private Sub BTN_DEL_Click(sender As Object, e As EventArgs) Handles BTN_DEL.Click
        Dim accountMasterid As Integer = 0
        If IsAccountRemovable(accountMasterid) = True Then
            If XtraMessageBox.Show("Are you sure you want to delete this account?", My.Application.Info.Title & " - Delete Confirmation",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                Dim str = "delete from accountmaster where (trnasid=" & accountMasterid & "); commit;"
                If _COMN.ExecuteQry(str, _CONN) = True Then SetBrowseData()
            End If
        ElseIf accountMasterid > 0 Then
            XtraMessageBox.Show("Transactions found. This account can't be deleted.", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
    End Sub
    ''' <summary>
    ''' Takes only the first selected browse row's id and checks it against each listed table and
    ''' column with IsEntryExist. The first non-Nothing result returns False with the id still set;
    ''' True is returned only when every lookup comes back Nothing.
    ''' </summary>
    Private Function IsAccountRemovable(ByRef accountMasterid As Integer) As Boolean
        Dim retval As Boolean = False
        Dim selRow() As Integer
        Try
            selRow = GRD_VIEW.GetSelectedRows

            ' With nothing selected, the id stays 0, so the caller adds no second message.
            If selRow.Length <= 0 Then
                XtraMessageBox.Show("Invalid selection of data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            accountMasterid = GRD_VIEW.GetRowCellValue(selRow(0), "id")

            'search in billmaster
            If Not _COMN.IsEntryExist("billmaster", "trnasid", "mnuactransid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("billmaster", "trnasid", "actrnasid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("billmaster", "trnasid", "brokercode", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("billmaster", "trnasid", "delivery", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("garretra", "trnasid", "actrnasid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("garretra", "trnasid", "refactrnasid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("garretra_agency", "trnasid", "actrnasid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("garretra_agency", "trnasid", "refactrnasid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            If Not _COMN.IsEntryExist("bill_add_less_trans", "trnasid", "actransid", accountMasterid, _CONN, "") Is Nothing Then Exit Function
            retval = True
        Catch ex As Exception
            ' Resetting the id to 0 stops the caller from also showing the "Transactions found"
            ' message after an error.
            retval = False
            accountMasterid = 0
            XtraMessageBox.Show("[UpdatePartyGroupData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Does nothing unless the tracking page is current; otherwise it hides that page and restores
    ''' the browse page and its button.
    ''' </summary>
    Private Sub BTN_TRACK_BACK_Click(sender As Object, e As EventArgs) Handles BTN_TRACK_BACK.Click
        If TB_CTRL.SelectedTabPage Is TP_TRACKGST Then
            TP_TRACKGST.PageVisible = False
            TP_BROWSE.PageVisible = True
            BTN_BROWSE.Visible = True
            TB_CTRL.SelectedTabPage = TP_BROWSE
        End If
    End Sub
    ''' <summary>
    ''' The browse page and button are hidden only after SetTrackDetails returns True; on any
    ''' failure the current page stays as it is.
    ''' </summary>
    Private Sub BTN_TRACE_RETURNS_Click(sender As Object, e As EventArgs) Handles BTN_TRACE_RETURNS.Click
        If SetTrackDetails() = True Then
            TP_TRACKGST.PageVisible = True
            TP_BROWSE.PageVisible = False
            BTN_BROWSE.Visible = False
            TB_CTRL.SelectedTabPage = TP_TRACKGST
        End If
    End Sub
    ''' <summary>
    ''' Clears the three labels and cuts the track grid back to its header row before any check, so
    ''' earlier results never carry over. With no selected row, selRow(0) throws, the handler shows
    ''' the message and the function returns False.
    ''' </summary>
    Private Function SetTrackDetails() As Boolean
        Dim retBool As Boolean = False
        Dim selRow() As Integer
        Dim accountMasterid As Integer = 0
        Dim gstin As String = ""

        Try
            LBL_TRK_GSTIN.Text = ""
            LBL_TRK_LNAME.Text = ""
            LBL_TRK_NAME.Text = ""

            FLX_TCK_RETURN.Rows.Count = 1

            selRow = GRD_VIEW.GetSelectedRows
            accountMasterid = GRD_VIEW.GetRowCellValue(selRow(0), "id")

            ' A missing or zero id is reported as an invalid selection before the GSTIN is read.
            If accountMasterid > 0 Then
                gstin = GRD_VIEW.GetRowCellValue(selRow(0), "gstin")
                ' The labels are filled only after the row's GSTIN passes ValidateGSTIN.
                If _COMN.ValidateGSTIN(gstin) Then
                    LBL_TRK_GSTIN.Text = GRD_VIEW.GetRowCellValue(selRow(0), "gstin")
                    LBL_TRK_LNAME.Text = GRD_VIEW.GetRowCellValue(selRow(0), "legl_name")
                    LBL_TRK_NAME.Text = GRD_VIEW.GetRowCellValue(selRow(0), "party")
                Else
                    XtraMessageBox.Show("Invalid GSTIN.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            Else
                XtraMessageBox.Show("Invalid selection of account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            retBool = True

        Catch ex As Exception
            XtraMessageBox.Show("[SetTrackDetails]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            selRow = Nothing
        End Try
        Return retBool
    End Function
    Private Sub LNK_TRACK_ONLINE_OpenLink(sender As Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles LNK_TRACK_ONLINE.OpenLink
        TrackGSTReturnOnline()
    End Sub
    Private Sub CMB_AC_TYPES_TextChanged(sender As Object, e As EventArgs) Handles CMB_AC_TYPES.TextChanged
        CMB_AC_TYPES.Refresh()
    End Sub
    Private Sub FLX_ACLST_DoubleClick(sender As Object, e As EventArgs) Handles FLX_ACLST.DoubleClick
        SelectForEdit()
    End Sub
    ''' <summary>
    ''' Ignored in edit mode and in new-agent mode. An edit is offered only for a data row (Row &gt;
    ''' 0) with a positive acid; every other path hides the list and returns focus to TXT_PARTYGRP.
    ''' </summary>
    Private Sub SelectForEdit()
        If _EDITMODE Then Exit Sub
        If _ADD_NEW_AGENT Then Exit Sub
        If FLX_ACLST.Visible Then
            If FLX_ACLST.Row > 0 Then
                Dim accountMaster As Integer
                Dim accountName As String
                ' Val turns a blank or non-numeric id cell into 0, which sends it down the
                ' no-selection path.
                accountMaster = Val(FLX_ACLST.Item(FLX_ACLST.Row, _flxCol.acid))
                ' Keeps the name text before the first "[" and adds the city, e.g. "ABC TRADERS
                ' [X]" in city "SURAT" gives "ABC TRADERS, SURAT".
                accountName = FLX_ACLST.Item(FLX_ACLST.Row, _flxCol.acname).ToString.Split("[")(0).Trim & ", " & FLX_ACLST.Item(FLX_ACLST.Row, _flxCol.city)
                If accountMaster > 0 Then
                    If XtraMessageBox.Show("Do you want to edit " & accountName & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                        ' The list is hidden before LoadAccountMasterData fills the form, and
                        ' focus then goes to the GSTIN box.
                        ShowAccountList(False, False, False)
                        LoadAccountMasterData(accountMaster)
                        TXT_GSTIN.SelectAll()
                        TXT_GSTIN.Select()
                    Else
                        TXT_PARTYGRP.Select()
                        ShowAccountList(False, False, False)
                    End If
                Else
                    ShowAccountList(False, False, False)
                    TXT_PARTYGRP.Select()
                End If
            Else
                ShowAccountList(False, False, False)
                TXT_PARTYGRP.Select()
            End If
        Else
            ShowAccountList(False, False, False)
            TXT_PARTYGRP.Select()
        End If
    End Sub
    Private Sub FLX_ACLST_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_ACLST.KeyDown
        ' Only a plain Enter with no Ctrl, Shift or Alt opens the edit prompt.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                SelectForEdit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads CMB_REF_ITEM with the upper-cased item values from accountmaster in sorted order.
    ''' BeginUpdate and EndUpdate wrap the clear and refill so the list is rebuilt in one batch.
    ''' </summary>
    Private Sub GenerateItemReferenceList()
        Dim dTable As New DataTable
        Dim str = ""
        Try
            str = "select upper(item) as item from accountmaster group by item order by item;"
            dTable = _COMN.GetData(str, _CONN, False)
            With CMB_REF_ITEM
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dtr As DataRow In dTable.Rows
                    .Properties.Items.Add(dtr.Item("item"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateItemReferenceList]" & vbNewLine & ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dTable) Then dTable.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The "AGE" prefix test here is case-sensitive. SALE enables customer type and resets it to
    ''' the first entry, then zeroes and disables the export commission rate. PURC disables customer
    ''' type after the same reset and enables the rate without changing its value. Other types
    ''' change nothing.
    ''' </summary>
    Private Sub CMB_AC_TYPES_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_AC_TYPES.SelectedIndexChanged
        If Mid(_CONATURE, 1, 3) = "AGE" Then
            Select Case _COMN.GetAccountTransactionType(CMB_AC_TYPES.Text)
                Case GARRETRA.Common.Enumerations.AC_TR_TYPES.SALE
                    LabelControl87.Enabled = True
                    cmbCustomerType.SelectedIndex = 0
                    cmbCustomerType.Enabled = True
                    txtExortCommRate.EditValue = 0
                    txtExortCommRate.Enabled = False
                Case GARRETRA.Common.Enumerations.AC_TR_TYPES.PURC
                    LabelControl87.Enabled = False
                    cmbCustomerType.SelectedIndex = 0
                    cmbCustomerType.Enabled = False
                    txtExortCommRate.Enabled = True
            End Select
        End If
    End Sub
End Class
