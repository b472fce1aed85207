' Loads one account record into this form for editing, fills the stock-type list, sets the account
' type from the group name, and shows or hides the overlay panels. LoadAccountMasterData takes an
' id from its argument or from the grid's first selected row. It runs one joined query that
' resolves lookup names, asks for a password when the account is locked, copies the columns into
' controls, loads the two per-account rate grids and switches the form to its edit layout.
' _DATA_AUTO_LOADING stays True for the whole load, and _EDITMODE becomes True after a successful
' load, which SetAccountType then reads. GetStockType turns a stored stock-type id into the text
' that LoadStockTypes puts in the combo.
Imports MySql.Data.MySqlClient
Imports GARRETRA.License
Imports DevExpress.XtraEditors
Imports GARRETRA.Listers
Imports DevExpress.XtraEditors.Controls

Partial Public Class xtraMaster
    Inherits XtraForm

    ''' <summary>
    ''' Returns True only when a row was found, any lock check passed and every control was filled
    ''' without an exception. An ac_id of 0, the default, means the id comes from the first selected
    ''' grid row; with no selection it shows an error and returns False.
    ''' </summary>
    Private Function LoadAccountMasterData(Optional ByVal ac_id As Integer = 0) As Boolean

        Dim success As Boolean = False, strQry As String = "", cur_ID As Integer = 0, R As DataRow
        Dim dtMaster As New DataTable

        Try

            ' Set before any work and reset in Finally, so the flag is cleared on every exit path,
            ' including the early Exit Function returns.
            _DATA_AUTO_LOADING = True

            If ac_id = 0 Then
                ' GetSelectedRows gives row handles; only the first is read, so with several rows
                ' selected the first one decides which account loads.
                Dim rowHandles() As Integer = GRD_VIEW.GetSelectedRows

                If rowHandles.Length <= 0 Then
                    XtraMessageBox.Show("Invalid selection of data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If

                cur_ID = GRD_VIEW.GetRowCellValue(rowHandles(0), "id")
            Else
                cur_ID = ac_id
            End If

            ' Left joins keep the account row even when a lookup row is missing. For city, party
            ' group name and party group id, ifnull falls back to the account's own columns;
            ' broker id falls back to 0 and most other names to a single space. pg and br are
            ' self-joins on accountmaster. The currentco join uses the current _COID, not the
            ' account, so coname falls back to the current company's name when coid_agncy matches
            ' nothing.
            strQry = "select ifnull(citymaster.cityname,accountmaster.cityname) as partycity,upper(ifnull(statemaster.stname,space(1))) as partystate,ifnull(pg.acname,accountmaster.acname) as partygrp,ifnull(pg.trnasid,accountmaster.trnasid) as partygrpid,upper(ifnull(acgroupmaster.acgpname,space(1))) as partyacgrp,ifnull(br.acname,space(1)) as partybrker,ifnull(br.trnasid,0) as partybrkerid,ifnull(transportermaster.trnsname,space(1)) as transport,ifnull(transportermaster.gstin,space(1)) as transportgstin,ifnull(areamaster.areaname,space(1)) as areaname,ifnull(hastemaster.hastedesc,space(1)) as haste,ifnull(companymaster.coname,currentco.coname) as coname,accountmaster.* from accountmaster left join acgroupmaster on (accountmaster.actypegrpid=acgroupmaster.trnasid) left join citymaster on (accountmaster.citycode=citymaster.trnasid) left join statemaster on (accountmaster.acstate=statemaster.trnasid) left join accountmaster pg on (accountmaster.acgrpid=pg.trnasid) left join accountmaster br on (accountmaster.acbrokercode=br.trnasid) left join transportermaster on (accountmaster.trnsprtrcode=transportermaster.trnasid) left join areamaster on (accountmaster.areacode=areamaster.trnasid) left join hastemaster on (accountmaster.hastecode = hastemaster.trnasid) left join companymaster on (accountmaster.coid_agncy = companymaster.trnasid) left join companymaster currentco on (currentco.trnasid=" & _COID.ToString & ") where (accountmaster.trnasid=" & cur_ID.ToString & ");"

            dtMaster = _COMN.GetData(strQry, _CONN, False)

            If dtMaster.Rows.Count > 0 Then

                ' Only a locked value of 1 asks for the password. _BLOCK_CLICK is set True before
                ' the dialog and stays True whether or not the password is accepted; an unlocked
                ' account sets it False.
                If Val(dtMaster.Rows(0).Item("locked")) = 1 Then
                    _BLOCK_CLICK = True
                    Dim xf As New GARRETRA.Common.xtramstpass
                    ' A rejected password clears the form and returns False before any field is
                    ' filled.
                    If Not xf.xShow(MdiParent, _CONN, False) Then
                        ClearCtrls()
                        Exit Function
                    End If
                Else
                    _BLOCK_CLICK = False
                End If

            Else
                ClearCtrls()
                Exit Function
            End If

            ' trnasid is the key, so at most one row is expected. With no rows, the form is
            ' cleared above and the function returns False.
            For Each R In dtMaster.Rows
                TXT_GSTIN.Text = R.Item("acexiseno").ToString.Trim
                CMB_ACGRP.Text = R.Item("partyacgrp").ToString.Trim
                TXT_ACCOUNT.Text = R.Item("acname").ToString.Trim
                TXT_ACCOUNT.Tag = R.Item("trnasid")
                TXT_ACCODE.Text = R.Item("accode").ToString.Trim
                TXT_ACCODE.Tag = R.Item("acd_num")
                TXT_PARTYGRP.Text = R.Item("partygrp").ToString.Trim
                TXT_PARTYGRP.Tag = R.Item("partygrpid")
                TXT_DOS_CD.Text = R.Item("dos_ac_code").ToString.Trim
                CMB_BUILDG.Text = R.Item("acflatno").ToString.Trim
                CMB_STREET.Text = R.Item("acstreetrd").ToString.Trim
                CMB_LOCA.Text = R.Item("acothers").ToString.Trim
                CMB_DISTRCT.Text = R.Item("district").ToString.Trim
                CMB_CITY.Text = R.Item("partycity").ToString.Trim
                CMB_STATE.Text = R.Item("partystate").ToString.Trim
                TXT_PINCD.Text = R.Item("acpin").ToString.Trim
                TXT_AGENT.Text = R.Item("partybrker").ToString.Trim
                TXT_AGENT.Tag = R.Item("partybrkerid")
                CMB_TRANSPO.Text = R.Item("transport").ToString.Trim
                TXT_TRNASP_GSTIN.Text = R.Item("transportgstin").ToString.Trim
                CMB_COMPANY.Text = R.Item("coname").ToString.Trim
                ' The stored integer is used directly as the position in the combo's list, so the
                ' combo's item order must match the saved values; the same holds for the other
                ' SelectedIndex assignments below.
                CMB_COMM_ON.SelectedIndex = R.Item("ag_comm_on")
                TXT_PERSON.Text = R.Item("acperson").ToString.Trim
                TXT_ADHAR.Text = R.Item("aadhaar").ToString.Trim
                TXT_MOBILE.Text = R.Item("mobile").ToString.Trim
                TXT_PHONE.Text = R.Item("acphone").ToString.Trim
                TXT_EMAIL.Text = R.Item("acemail").ToString.Trim
                CMB_STATUS.Text = R.Item("pstatus").ToString.Trim
                ' These columns are assigned without ToString. A NULL in one of them fails the
                ' string conversion and jumps to the Catch block, which clears the whole form.
                CMB_REF_ITEM.Text = R.Item("item")
                TXT_RMK_TERMS.Text = R.Item("acterms")
                _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, R.Item("ac_tr_type"), True)

                TXT_PAN.Text = R.Item("acpan").ToString.Trim
                TXT_TAN.Text = R.Item("actan").ToString.Trim
                TXT_STIN.Text = R.Item("acgsttin").ToString.Trim
                TXT_CTIN.Text = R.Item("accsttin").ToString.Trim
                TXT_TDS_PERC.Text = R.Item("actds")
                TXT_DIS_PERC.Text = R.Item("pdisc")
                TXT_INT_PERC.Text = R.Item("int_perc")
                TXT_DAYS_LMIT.Text = R.Item("dlmit")
                TXT_SDAYS_PERC.Text = R.Item("percentage")
                CMB_RATE_LVL.Text = R.Item("levels")
                ' Flag columns are compared with 1: 1 checks the box and any other number leaves
                ' it unchecked.
                CHK_COMPOSITION.Checked = (R.Item("gst_compo") = 1)
                CHK_COMM_PAY.Checked = (R.Item("comm") = 1)
                CMB_DOC_BY.Text = R.Item("doc_by").ToString.Trim
                CMB_COURIER.Text = R.Item("courier").ToString.Trim
                CMB_HASTE.Text = R.Item("haste").ToString.Trim
                CMB_AREA.Text = R.Item("areaname").ToString.Trim
                TXT_BUS_MOD.Text = R.Item("bus_mode").ToString.Trim
                TXT_NTRADE.Text = R.Item("nat_trade").ToString.Trim
                TXT_RESIDI_ADD.Text = R.Item("resi_add").ToString.Trim
                CHK_FORCE_SMS.Checked = (R.Item("sms") = 1)
                TXT_CR_LIMIT.Text = R.Item("aclimit")
                TXT_RG_PERC.Text = R.Item("grper")
                TXT_PCK_AMT.Text = R.Item("acdays")
                TXT_PCK_PERC.Text = R.Item("packrate")
                TXT_DHARA.Text = R.Item("acdhara")

                TXT_AMT.Text = R.Item("amt")
                TXT_DAYS_SMS.Text = R.Item("smsdays")
                ' A separate query translates the stored stktype id into combo text; an id with no
                ' stktype row gives an empty text.
                CMB_STK_TYPE.Text = GetStockType(R.Item("stktype"))
                CMB_STK_CAL_MOD.Text = R.Item("stk_cal_mod")
                TXT_STK_AC_ALIS.Text = R.Item("acalias").ToString.Trim

                CMB_COMM_MOD.SelectedIndex = R.Item("com_mode")
                CHK_COMM_GST.Checked = (R.Item("incstax") = 1)
                TXT_LIMT.Text = R.Item("setlmnt_perc")
                TXT_LIMT_DT.Value = R.Item("setlmnt_dt")
                TXT_LIMT_NAME.Text = R.Item("persn_ag").ToString.Trim
                CHK_LOCK_AC.Checked = (R.Item("locked") = 1)

                TXT_BANK01.Text = R.Item("bank").ToString.Trim
                TXT_IFSC01.Text = R.Item("ifccode").ToString.Trim
                TXT_ACNO01.Text = R.Item("acno").ToString.Trim
                TXT_BANK02.Text = R.Item("bank2").ToString.Trim
                TXT_IFSC02.Text = R.Item("ifccode2").ToString.Trim
                TXT_ACNO02.Text = R.Item("acno2").ToString.Trim
                ' Val turns non-numeric stored text into 0 before it is shown.
                TXT_RD_AMT.Text = Val(R.Item("rd_amt"))
                TXT_SP_DISC.Text = Val(R.Item("sp_disc"))
                TXT_OWNER.Text = R.Item("owner_name")
                CHK_ECOMRCE.Checked = (Val(R.Item("ecomerce")) = 1)
                TXT_FLD_RATE.Text = Val(R.Item("foldrate"))
                CmbInvLayout.Text = R.Item("inv_layout")
                TXT_MSME_NO.Text = R.Item("msme_no")
                TXT_MSME_DT.EditValue = DateTime.Parse(R.Item("msme_dt"))
                TXT_BOXLESS.Text = R.Item("box_less")
                TXT_TCS_RATE.Text = R.Item("tcs_rate")
                TXT_WAPMOB.Text = R.Item("wappmob")
                TXT_DISP_TO.Text = R.Item("destination")
                CMB_RETAILCB.SelectedIndex = R.Item("retailtype")
                cmbMsmeType.SelectedIndex = R.Item("msme_type")
                cmbBusinessType.SelectedIndex = R.Item("business_type")
                cmbCustomerType.SelectedIndex = R.Item("cust_type")
                txtExortCommRate.EditValue = R.Item("exp_comm_rate")
            Next

            ' Both rate grids use the same id and run only after the main fields have loaded and
            ' any lock check has passed.
            LoadDharaRates(cur_ID)
            LoadPackingRates(cur_ID)

            ' Set only after both grid loads, so an exception in either one still returns False.
            success = True

            ' Edit layout: the title and _EDITMODE mark an existing record, the browse and
            ' edit-cancel buttons both move to left 754, the browse page is hidden, and the home
            ' and other pages are shown with home selected.
            Me.Text = "Account - Edit"
            _EDITMODE = True

            BTN_BROWSE.Left = 754
            BTN_BROWSE.Text = "Edit [Ctrl+F]"
            TP_BROWSE.PageVisible = False
            TP_HOME.PageVisible = True
            TP_OTHER.PageVisible = True

            BTN_SAVE.Visible = True
            BTN_CLOSE.Visible = True
            BTN_CANCEL_EDT.Left = 754
            BTN_CANCEL_EDT.Visible = False
            BTN_CANCEL_EDT.Visible = True
            TXT_ACCOUNT.EnterMoveNextControl = True

            TB_CTRL.SelectedTabPage = TP_HOME

        Catch ex As Exception
            ' Any exception reverts the title to new mode and clears the controls; _EDITMODE and
            ' _BLOCK_CLICK are left as they were.
            Me.Text = "Account - New"
            ClearCtrls()
            success = False
            XtraMessageBox.Show("[LoadAccountMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dtMaster) Then dtMaster.Dispose()
            _DATA_AUTO_LOADING = False
        End Try

        Return success

    End Function

    ''' <summary>
    ''' Picks the transaction type by substring tests on the upper-cased group name, and the first
    ''' match wins. Example: "SUNDRY CREDITORS" contains "CREDITOR" and gives PURC. "DEBTORS CREDIT"
    ''' skips the first test and then matches "DEBTOR" before "CREDIT", giving SALE. A name that
    ''' matches nothing gives OTHR.
    ''' </summary>
    Private Sub SetAccountType()
        Dim sTemp As String = CMB_ACGRP.Text.Trim.ToUpper
        Try
            If sTemp.Contains("CREDITOR") Then
                _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.PURC)
                ' Mid takes the first three characters of _CONATURE. For creditor groups the
                ' percentage becomes 2 only when the field currently reads as 0 (empty counts
                ' too), so a loaded value such as 1.5 is kept.
                If Mid(_CONATURE, 1, 3) = "AGE" Then
                    If Val(TXT_SDAYS_PERC.Text) = 0 Then TXT_SDAYS_PERC.Text = 2
                End If
            Else
                ' For any other group while adding, the percentage is reset to 0 when _CONATURE
                ' starts with "AGE". In edit mode the loaded value stays, so a record opened by
                ' LoadAccountMasterData keeps its stored percentage.
                If Not _EDITMODE Then
                    If Mid(_CONATURE, 1, 3) = "AGE" Then TXT_SDAYS_PERC.Text = 0
                End If
                If sTemp.Contains("DEBTOR") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.SALE)
                ElseIf sTemp.Contains("CREDIT") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.PURC)
                ElseIf sTemp.Contains("CASH") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.CASH)
                ElseIf sTemp.Contains("BANK") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.BANK)
                ElseIf sTemp.Contains("BROKER") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.BRKR)
                ElseIf sTemp.Contains("TDS") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.TDSA)
                ElseIf sTemp.Contains("DUTIES") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.VATA)
                ElseIf sTemp.Contains("GST") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.VATA)
                ElseIf sTemp.Contains("LOAN") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.LADV)
                ElseIf sTemp.Contains("ADVANCE") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.LADV)
                ElseIf sTemp.Contains("JOB") Then
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.JOBR)
                Else
                    _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, GARRETRA.Common.Enumerations.AC_TR_TYPES.OTHR)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountType: Construction 1]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the GSTIN by exact transporter name, passed through MySqlHelper.EscapeString inside
    ''' the quotes. With several matching rows only the first is used; with none the box is emptied.
    ''' </summary>
    Private Sub SetTransporterGSTIN()
        Dim sSQL As String = "", sTemp As String = CMB_TRANSPO.Text
        Dim dt As New DataTable
        Try
            sSQL = "select gstin from transportermaster where (trnsname='" & MySqlHelper.EscapeString(sTemp) & "');"
            dt = _COMN.GetData(sSQL, _CONN, False)
            If dt.Rows.Count > 0 Then
                ' A NULL gstin leaves the box empty.
                TXT_TRNASP_GSTIN.Text = dt.Rows(0).Item("gstin").ToString
            Else
                TXT_TRNASP_GSTIN.Text = ""
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetTransporterGSTIN]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from the stktype table in name order; clearing the text first drops any
    ''' value that may no longer be in the list. BeginUpdate and EndUpdate wrap the refill so the
    ''' list is rebuilt in one batch.
    ''' </summary>
    Private Sub LoadStockTypes()
        Dim SQL As String = "", DT As New DataTable, R As DataRow
        Try
            SQL = "select * from stktype order by stktypes;"
            ' Uses _Services.ExecuteQuery and takes the first table of the result, unlike the
            ' other lookups here, which use _COMN.GetData.
            DT = _Services.ExecuteQuery(SQL, _CONN).Tables(0)

            With CMB_STK_TYPE
                .Text = ""
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each R In DT.Rows
                    .Properties.Items.Add(R.Item("stktypes")) 'contains trnasid and stktypes
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadStockTypes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stock-type text for an id, or an empty string when no row matches or the query
    ''' fails; a failure also shows an error message. Example: an id with no stktype row returns "",
    ''' which leaves the combo blank.
    ''' </summary>
    Private Function GetStockType(ByVal stocktypeid As Integer) As String
        GetStockType = ""
        Dim SQL As String = ""
        Dim DT As New DataTable
        Try
            SQL = "select stktypes from stktype where (trnasid=" & stocktypeid & ");"
            DT = _COMN.GetData(SQL, _CONN, False)
            If DT.Rows.Count > 0 Then
                GetStockType = DT.Rows(0).Item("stktypes")
            End If
        Catch ex As Exception
            GetStockType = ""
            XtraMessageBox.Show("[GetStockType]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' e shows or hides and enables or disables the list panel together. The title depends on the
    ''' mode: in select mode BrokerOnly picks the agent or account wording. Otherwise only the case
    ''' of not editing and not adding a new agent gets the hint that Enter or double click opens the
    ''' account for editing.
    ''' </summary>
    Private Sub ShowAccountList(ByVal e As Boolean, SelectMode As Boolean, Optional BrokerOnly As Boolean = False)
        If SelectMode Then
            If BrokerOnly Then
                GBOX_ACLIST.Text = "Select an Agent"
            Else
                GBOX_ACLIST.Text = "Select an Account"
            End If
        Else
            If Not _EDITMODE Then
                If Not _ADD_NEW_AGENT Then
                    GBOX_ACLIST.Text = "Existed Accounts [Select and press Enter Key or Double Click to Edit]"
                Else
                    GBOX_ACLIST.Text = "Existed Accounts"
                End If
            Else
                GBOX_ACLIST.Text = "Existed Accounts"
            End If
        End If
        GBOX_ACLIST.Visible = e
        GBOX_ACLIST.Enabled = e
        ' Bringing the panel to the front keeps it above the form's other controls while shown;
        ' sending it back puts it behind them again.
        If e Then GBOX_ACLIST.BringToFront() Else GBOX_ACLIST.SendToBack()
    End Sub

    ''' <summary>
    ''' Showing puts the grid cursor on row 1 in the column given by _grdcolsubs.rate and focuses
    ''' the grid. Hiding moves focus to TXT_AMT with its text selected, so typing replaces it.
    ''' </summary>
    Private Sub ShowDharaList(ByVal e As Boolean)
        GBOX_DHARA.Visible = e
        GBOX_DHARA.Enabled = e
        If e Then
            GBOX_DHARA.BringToFront()
            Me.FLX_DHARA.Row = 1
            Me.FLX_DHARA.Col = _grdcolsubs.rate
            FLX_DHARA.Focus()
        Else
            GBOX_DHARA.SendToBack()
            TXT_AMT.SelectAll()
            TXT_AMT.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as ShowDharaList, but hiding returns focus to TXT_DHARA with its text
    ''' selected.
    ''' </summary>
    Private Sub ShowPackingPercList(ByVal e As Boolean)
        GBOX_PCK_PERC.Visible = e
        GBOX_PCK_PERC.Enabled = e
        If e Then
            GBOX_PCK_PERC.BringToFront()
            Me.FLX_PCK_PERC.Row = 1
            Me.FLX_PCK_PERC.Col = _grdcolsubs.rate
            FLX_PCK_PERC.Focus()
        Else
            GBOX_PCK_PERC.SendToBack()
            TXT_DHARA.SelectAll()
            TXT_DHARA.Focus()
        End If
    End Sub

End Class
