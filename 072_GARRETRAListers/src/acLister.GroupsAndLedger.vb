' Handles the form's quick-add party page, its account-group picker page and the account ledger
' page, all kept on tabCtrl pages 1, 2 and 3, with page 0 holding the flxLister search grid. On
' the party page, leaving the group combo can copy address details from the chosen group's
' account, and saving writes a short account master and goes back with the new account put into
' txtSearch. The group page either takes an existing group or creates one, then returns its name,
' id and code to the party page. Moving through flxLister fills the side labels and a live
' balance, and the ledger button loads the selected account's transactions for the company period
' into flxLedger with running and total balances. CHK_COMN_LEDGER widens both the balance and the
' ledger from the current company to every company.
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports System.Windows.Forms
Imports GARRETRA.Window_Validator
Imports DevExpress.XtraEditors
Imports GARRETRA.GodownsCode

Partial Public Class acLister
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Varaibles"

    ''' <summary>
    ''' Integer slots named after the ledger columns. LoadLedger and btnLedger_Click use members of
    ''' these names on flxLCol as column indices into flxLedger and flxTotal, so each must match a
    ''' real grid column.
    ''' </summary>
    Private Structure flxLCols

        Dim COM As Integer
        Dim DT As Integer
        Dim VHNO As Integer
        Dim BIL As Integer
        Dim REFAC As Integer
        Dim DRAMT As Integer
        Dim CRAMT As Integer
        Dim BAL As Integer
        Dim REMK As Integer

    End Structure

#End Region


#Region "NEW PARTY"

    ''' <summary>
    ''' The prompt is offered only while the shop field is still empty, so details the user has
    ''' already typed are never overwritten on leaving the combo.
    ''' </summary>
    Private Sub cmbPartyGrp_Leave(sender As Object, e As System.EventArgs) Handles cmbPartyGrp.Leave
        If txtShop.Text.Trim().Length = 0 Then
            If Val(cmbPartyGrp.EditValue) > 0 Then
                If XtraMessageBox.Show("Do you want to fill details with party group data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    SetAccountDetails()
                End If
            Else
                ' With no group chosen, the account's own name is added as a new item with value
                ' 0. Add returns its index, which is then selected.
                ' An item with the same name and value 0 is reused when already present.
                Dim NEWIDX As Integer = -1
                For I As Integer = 0 To cmbPartyGrp.Properties.Items.Count - 1
                    If Val(cmbPartyGrp.Properties.Items(I).Value) = 0 AndAlso cmbPartyGrp.Properties.Items(I).Description = txtAccount.Text.ToUpper() Then NEWIDX = I
                Next
                If NEWIDX < 0 Then NEWIDX = cmbPartyGrp.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(txtAccount.Text.ToUpper(), 0, 1))
                cmbPartyGrp.SelectedIndex = NEWIDX
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reads the account whose id is the party group combo's value and copies its shop/flat,
    ''' street, reference, phone, city, state and transport into the party page. Missing state and
    ''' transport names come back as a single space through ifnull rather than DBNull. If the id
    ''' matches no account, Rows(0) throws and the catch shows the message, leaving the fields as
    ''' they were.
    ''' </summary>
    Private Sub SetAccountDetails()
        Dim QRY As String = ""
        Dim DT As New DataTable
        Try
            QRY = "SELECT accountmaster.TrnasID,accountmaster.AcName,accountmaster.AcFlatNo,accountmaster.AcStreetRd," & _
                    "ifnull(statemaster.StName,space(1)) as StName,accountmaster.AcPhone,accountmaster.CityName," & _
                    "ifnull(`companymaster`.CoName,space(1)) as CoName,accountmaster.`reference` as ref,accountmaster.`AcTERMS` as terms," & _
                    "ifnull(transportermaster.`TrnsName`,space(1)) as transport " & _
                    "FROM accountmaster LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID) " & _
                    "LEFT OUTER JOIN `transportermaster` ON (accountmaster.`TrnsprtrCode` = transportermaster.TrnasID) " & _
                    "LEFT OUTER JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) " & _
                    "WHERE accountmaster.`TrnasID`=" & Val(cmbPartyGrp.EditValue) & ";"
            DT = _Services.ExecuteQuery(QRY, _CONN).Tables(0)

            txtShop.Text = DT.Rows(0)("AcFlatNo")
            txtStreet.Text = DT.Rows(0)("AcStreetRd")
            cmbRefItem.Text = DT.Rows(0)("ref")
            txtPhone.Text = DT.Rows(0)("AcPhone")

            ' City and state are chosen by matching the text against the combos' items instead of
            ' being assigned as free text.
            _COMNFUNC.SetComboSelectedIndex(cmbCity, DT.Rows(0)("CityName"), False)
            _COMNFUNC.SetComboSelectedIndex(cmbState, DT.Rows(0)("StName"), False)

            cmbTranpo.Text = DT.Rows(0)("transport")

        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountDetails]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the group type from the lister's account type: Sales gives "SALE" and every other
    ''' type gives "PURC".
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim ACGRPTYPE As String = ""
        Select Case Me._AccountTypes
           Case ACCOUNTTYPES.Sales
                ACGRPTYPE = "SALE"

           Case Else
                ACGRPTYPE = "PURC"

        End Select

        ' With no preset group name, the typed group must resolve to an existing id. An id of 0
        ' stops the save and moves focus to the add-group button.
        If _ACGRPNAME.Trim().Length = 0 Then
            Me.txtAcGroups.Tag = _COMNFUNC.GetAccountGroupID(Me.txtAcGroups.Text, _CONN)
            If Val(Me.txtAcGroups.Tag) = 0 Then
                XtraMessageBox.Show("Invalid Account Group." & vbNewLine & "To select from existed or add as new press F2.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.btnaddnewGrp.Focus()
                Exit Sub
            End If

            Me.txtAcGroups.Tag = _COMNFUNC.GetAccountGroupID(Me.txtAcGroups.Text, _CONN)
            Dim TID As Integer = 0
            If _comndataserver.SaveShortAccountMaster(Me.txtAcGroups.Text, Val(Me.txtAcGroups.Tag), Val(Me.lblAcCode.Tag), Me.txtCode.Text, 3, _
                                                            Me.txtAccount.Text.Trim(), Val(cmbPartyGrp.EditValue), Me.txtShop.Text.Trim(), Me.txtStreet.Text.Trim(), _
                                                            "", Me.cmbCity.Text.Trim(), Me.cmbTranpo.Text.Trim(), Val(cmbState.Tag), Me.cmbRefItem.Text.Trim(), _
                                                            "", 0, Me.txtPhone.Text.Trim(), ACGRPTYPE, False, 0, _
                                                            "", "", "", _CONN, "", "", "", _
                                                            "", 0, TID, "") Then

                ' On success the new account is put into the search box as "NAME [CODE]". For
                ' example, "ABC STORES" with code "A12" gives "ABC STORES [A12]". Back then
                ' returns to the lister so the search can find it.
                txtSearch.Text = (txtAccount.Text.Trim() & " [" & txtCode.Text.Trim() & "]").Trim()
                btnBack.PerformClick()
            End If
        Else
            ' With a preset group name, the save runs without the id check above.
            Me.txtAcGroups.Tag = _COMNFUNC.GetAccountGroupID(Me.txtAcGroups.Text, _CONN)
            Dim TID As Integer = 0
            If _comndataserver.SaveShortAccountMaster(Me.txtAcGroups.Text, Val(Me.txtAcGroups.Tag), Val(Me.lblAcCode.Tag), Me.txtCode.Text, 3, _
                                                           Me.txtAccount.Text.Trim(), Val(cmbPartyGrp.EditValue), Me.txtShop.Text.Trim(), Me.txtStreet.Text.Trim(), _
                                                           "", Me.cmbCity.Text.Trim(), Me.cmbTranpo.Text.Trim(), Val(cmbState.Tag), Me.cmbRefItem.Text.Trim(), _
                                                           "", 0, Me.txtPhone.Text.Trim(), ACGRPTYPE, False, 0, _
                                                           "", "", "", _CONN, "", "", "", _
                                                           "", 0, TID, "") Then

                txtSearch.Text = (txtAccount.Text.Trim() & " [" & txtCode.Text.Trim() & "]").Trim()
                btnBack.PerformClick()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills cmbAcGroupNew with the groups whose acgptype is 3. A blank item with value 0 goes
    ''' first, and the combo starts on it so that nothing is preselected.
    ''' </summary>
    Private Sub LoadAcGroups()
        Dim QRY As String = ""
        Dim DT As New DataTable
        Try
            QRY = "select trnasid,acgpname,accd from acgroupmaster where (acgptype=3);"
            DT = _Services.ExecuteQuery(QRY, _CONN).Tables(0)

            With cmbAcGroupNew
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' Each item carries the group name, its trnasid and its accd, in that order.
                .Properties.Items.Add(New ItemData3("", 0, ""))
                If DT.Rows.Count > 0 Then
                    For Each DR As DataRow In DT.Rows
                        .Properties.Items.Add(New ItemData3(DR("acgpname"), DR("trnasid"), DR("accd")))
                    Next
                End If
                .SelectedIndex = 0
                .EditValue = 0
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadAcGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the party page, tab 1, and puts the cursor on the account name.
    ''' </summary>
    Private Sub btnAcGrpBack_Click(sender As System.Object, e As System.EventArgs) Handles btnAcGrpBack.Click
        tabCtrl.SelectedTabPageIndex = 1
        Me.txtAccount.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the groups every time the page opens, so groups created earlier show up in the list.
    ''' </summary>
    Private Sub btnaddnewGrp_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnewGrp.Click
        LoadAcGroups()
        tabCtrl.SelectedTabPageIndex = 2
        Me.cmbAcGroupNew.Select()
    End Sub

    Private Sub txtAcGroupNew_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbAcGroupNew.TextChanged
        ' Save/Select is enabled only while the combo holds non-blank text.
        btnAcgrpSave.Enabled = cmbAcGroupNew.Text.Trim.Length > 0
    End Sub

    ''' <summary>
    ''' An existing item copies its c() into cmbAcGroupNew.Tag and its item_3 into lblAcGrpName.Tag.
    ''' The button then reads Select. When reading the selected item fails, for example with no item
    ''' selected, the catch resets both tags and the button reads Save, which makes
    ''' btnAcgrpSave_Click create a new group.
    ''' </summary>
    Private Sub cmbAcGroupNew_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAcGroupNew.SelectedIndexChanged
        Try
            Dim IOT As ItemData3 = cmbAcGroupNew.Properties.Items.Item(cmbAcGroupNew.SelectedIndex())
            cmbAcGroupNew.Tag = IOT.c()
            lblAcGrpName.Tag = IOT.item_3()
            btnAcgrpSave.Text = "Select [Ctrl+S]"
        Catch ex As Exception
            cmbAcGroupNew.Tag = 0
            lblAcGrpName.Tag = ""
            btnAcgrpSave.Text = "Save [Ctrl+S]"
        End Try
    End Sub

    ''' <summary>
    ''' A positive tag means an existing group was picked, so its name, tag and label tag are copied
    ''' back. Either way the account code is generated again for the current account name before
    ''' returning to the party page.
    ''' </summary>
    Private Sub btnAcgrpSave_Click(sender As System.Object, e As System.EventArgs) Handles btnAcgrpSave.Click
        If Val(cmbAcGroupNew.Tag) > 0 Then
            Me.txtAcGroups.Text = cmbAcGroupNew.Text
            Me.txtAcGroups.Tag = cmbAcGroupNew.Tag
            Me.lblAcGrp.Tag = lblAcGrpName.Tag
            Me.txtCode.Text = _COMNFUNC.GenerateAccountCode(False, txtCode.Text, "", txtAccount.Text, 7, 0, _CONN)
            btnAcGrpBack.PerformClick()
        Else
            ' Creates the group in upper case. The type is the cmbGrpType index plus one, so the
            ' first entry saves as type 1. The returned row supplies the stored name, id and code.
            ' If the result is Nothing, the page stays open.
            Dim DT As DataTable = _comndataserver.SaveAccountGroupMaster(Me.cmbAcGroupNew.Text.Trim().ToUpper(), Me.cmbGrpType.SelectedIndex + 1, Me.txtGrpPrefix.Text.Trim().ToUpper(), "1", _
"0", "0", _CONN)
            If IsNothing(DT) = False Then
                Me.txtAcGroups.Text = DT.Rows(0)("AcGpName")
                Me.txtAcGroups.Tag = DT.Rows(0)("TrnasID")
                Me.lblAcGrp.Tag = DT.Rows(0)("AcCd")
                Me.txtCode.Text = _COMNFUNC.GenerateAccountCode(False, txtCode.Text, "", txtAccount.Text, 7, 0, _CONN)
                btnAcGrpBack.PerformClick()
            End If

        End If


    End Sub

#End Region

#Region "ACCOUNT LEDGER"

#Region "BUTTON EVENTS"

    ''' <summary>
    ''' Goes back to the lister page, tab 0, with the search box selected.
    ''' </summary>
    Private Sub btnLedgerBack_Click(sender As System.Object, e As System.EventArgs) Handles btnLedgerBack.Click
        tabCtrl.SelectedTabPageIndex = 0
        txtSearch.Select()
    End Sub

    Private Sub btnLedger_Click(sender As System.Object, e As System.EventArgs) Handles BTN_LEDGER.Click
        ' Row 0 is the header, so the button does nothing while no data row is selected.
        If flxLister.Row < 1 Then Exit Sub
        Dim ACCODE As Integer = Val(flxLister.GetDataDisplay(flxLister.Row, "P_ID"))
        ' LoadLedger returns True only when the account has at least one ledger row. Only then is
        ' tab 3 shown, with the cursor on the first data row.
        If LoadLedger(ACCODE.ToString) = True Then
            flxLedger.Row = 1
            flxLedger.Col = flxLCol.COM
            tabCtrl.SelectedTabPageIndex = 3
            flxLedger.Select()
        Else
            XtraMessageBox.Show("There are no transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtSearch.Focus()
        End If
    End Sub

#End Region

#Region "GRID EVENTS"

    Private Sub flxLister_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flxLister.AfterRowColChange
        Try
            With flxLister
                If .Rows.Count <= 1 Then Exit Sub
                ' Exits when the row is unchanged, so moving across columns does not query the
                ' balance again.
                If e.OldRange.r1 = e.NewRange.r1 Then Exit Sub
                LBL_GROUP.Text = .GetDataDisplay(e.NewRange.r1, "PGRP")
                LBL_PHONE.Text = .GetDataDisplay(e.NewRange.r1, "P_PHONE")
                LBL_BROKER.Text = .GetDataDisplay(e.NewRange.r1, "P_BROKER")
                LBL_BROK_ADD.Text = .GetDataDisplay(e.NewRange.r1, "P_BROK_ADD")
                LBL_TRANP.Text = .GetDataDisplay(e.NewRange.r1, "P_TRANSPORT")
                LBL_PAN.Text = .GetDataDisplay(e.NewRange.r1, "P_PAN")
                LBL_CST.Text = .GetDataDisplay(e.NewRange.r1, "CTIN")

                ' Locked accounts show "LOCKED" and skip the balance query altogether.
                If Val(.GetDataDisplay(e.NewRange.r1, "P_LOCKED")) = 1 Then
                    LBL_BALANCE.Text = "LOCKED"
                Else
                    LBL_BALANCE.Text = GetAccountBalance(CInt(.GetDataDisplay(e.NewRange.r1, "P_ID"))).ToString("0.00")
                End If

                LBL_ACGRP.Text = .GetDataDisplay(e.NewRange.r1, "GRPNAME")

            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns debits minus credits from garretra for one account. For example, Dr 1500 and Cr 400
    ''' give 1100, which the caller shows as "1100.00". An account with no rows gets no group row
    ''' back and keeps the default 0, and so does any error after its message.
    ''' </summary>
    Private Function GetAccountBalance(ByVal acid As Integer) As Double
        GetAccountBalance = 0
        Dim QRY As String = ""
        Dim DT As New DataTable
        Try

            ' Unchecked, only the current company's entries count. Checked, entries from all
            ' companies are summed.
            If CHK_COMN_LEDGER.Checked = False Then
                QRY = "select IFNULL((sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`)),0) as BAL from garretra where (garretra.`AcTrnasID`=" & acid & ") and (garretra.`CompanyID`=" & _COMPANYID & ") group by garretra.`AcTrnasID`;"
            Else
                QRY = "select IFNULL((sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`)),0) as BAL from garretra where (garretra.`AcTrnasID`=" & acid & ") group by garretra.`AcTrnasID`;"
            End If

            DT = _Services.ExecuteQuery(QRY, _CONN).Tables(0)

            If DT.Rows.Count > 0 Then
                Return DT.Rows(0)("BAL")
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetAccountBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' acids is put straight into an IN list, so it may hold one id or a comma-separated list.
    ''' Returns True only when the procedure gives back rows. With no rows, flxLedger keeps its
    ''' previous contents.
    ''' </summary>
    Private Function LoadLedger(ByVal acids As String) As Boolean
        LoadLedger = False
        Using DT As New DataTable
            Dim StartDT As Date = _Validator.GetCompanyPediodStart(Me._COMPANYID, Me._CONN, 0, ""),
                EndDT As Date = _Validator.GetCompanyPediodEnd(Me._COMPANYID, Me._CONN, 0, "")
            Dim WHERESTR As String = " where (garretra.AcTrnasID IN (" & acids & ")) "
            ' Rows are ordered by date, then voucher number, then the bill/cheque number
            ' left-padded to 15 characters, so that shorter numbers do not sort by their first
            ' digit alone.
            Dim ORDRSTR As String = "ORDER BY TRN_DT,VHNO,LPAD(BIL_CHQNO,15,'''0''')"
            Dim PARTY As String = flxLister.GetDataDisplay(flxLister.Row, "PARTY")
            Dim RSLDR As Integer = 0
            Dim CLBAL As Double = 0
            Dim CLBALDR As Double = 0
            Dim CLBALCR As Double = 0
            Dim COMPANYIDS As String = ""
            Try
                If CHK_COMN_LEDGER.Checked Then
                    ' A common ledger passes every company id from companymaster as a
                    ' comma-separated list. Otherwise only the current company is passed.
                    COMPANYIDS = _COMNFUNC.GetComaSeperatedString("companymaster", "TrnasID", _CONN, False)
                Else
                    COMPANYIDS = _COMPANYID.ToString()
                End If
                ' The company filter goes into both the WHERE text and pCOID, so the two stay
                ' consistent.
                WHERESTR &= " AND (garretra.CompanyID IN(" & COMPANYIDS & ")) "
                GroupControl2.Text = "General Ledger - " & PARTY & " [" & StartDT.ToString("dd/MM/yyyy") & "-" & EndDT.ToString("dd/MM/yyyy") & "]"
                Cursor = Cursors.WaitCursor
                Using cmd As New MySql.Data.MySqlClient.MySqlDataAdapter("AC_LEDGER", _CONN)
                    cmd.SelectCommand.CommandType = CommandType.StoredProcedure
                    cmd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    ' Dates are passed as yyyy/MM/dd strings, while the group title shows them as
                    ' dd/MM/yyyy.
                    cmd.SelectCommand.Parameters.AddWithValue("pFRMDT", StartDT.ToString("yyyy/MM/dd"))
                    cmd.SelectCommand.Parameters.AddWithValue("pTODT", EndDT.ToString("yyyy/MM/dd"))
                    cmd.SelectCommand.Parameters.AddWithValue("pACID", acids)
                    cmd.SelectCommand.Parameters.AddWithValue("pCOID", COMPANYIDS)
                    cmd.SelectCommand.Parameters.AddWithValue("pHAVING", "")
                    cmd.SelectCommand.Parameters.AddWithValue("pPERRIOD", "")
                    cmd.SelectCommand.Parameters.AddWithValue("pTITLE", "")
                    cmd.SelectCommand.Parameters.AddWithValue("pWHERE", WHERESTR)
                    cmd.SelectCommand.Parameters.AddWithValue("pORDERBY", ORDRSTR)
                    cmd.SelectCommand.Parameters.AddWithValue("START_DT", _Validator.GetCompanyPediodStart(Me._COMPANYID, Me._CONN, 0, "").ToString("yyyy/MM/dd"))
                    cmd.Fill(DT)
                End Using
                If DT.Rows.Count > 0 Then
                    With flxLedger
                        ' Cuts the grid back to its header row, then adds one row per result row.
                        ' RSLDR counts from 1 so each result lands on the matching grid row below
                        ' the header.
                        .Rows.Count = 1
                        .BeginUpdate()
                        .Rows.Add(DT.Rows.Count)
                        For Each DR As DataRow In DT.Rows
                            RSLDR += 1
                            ' The running balance starts at 0 and adds each row's debit minus
                            ' credit. For example, Dr 1000 then Cr 300 show balances 1000.00 and
                            ' 700.00.
                            CLBAL += Val(DR("DRAMT")) - Val(DR("CRAMT"))
                            .Cols(flxLCol.COM)(RSLDR) = DR("COM")
                            ' TRN_DT is parsed with the current culture and shown as dd/MM/yyyy.
                            .Cols(flxLCol.DT)(RSLDR) = Date.Parse(DR("TRN_DT")).ToString("dd/MM/yyyy")
                            .Cols(flxLCol.VHNO)(RSLDR) = DR("VHNO")
                            .Cols(flxLCol.BIL)(RSLDR) = DR("BIL_CHQNO")
                            .Cols(flxLCol.REFAC)(RSLDR) = DR("REFAC")
                            .Cols(flxLCol.DRAMT)(RSLDR) = Val(DR("DRAMT")).ToString("0.00")
                            .Cols(flxLCol.CRAMT)(RSLDR) = Val(DR("CRAMT")).ToString("0.00")
                            .Cols(flxLCol.BAL)(RSLDR) = CLBAL.ToString("0.00")
                            .Cols(flxLCol.REMK)(RSLDR) = StrConv(DR("REMARK"), VbStrConv.ProperCase)

                            CLBALDR += Val(DR("DRAMT"))
                            CLBALCR += Val(DR("CRAMT"))

                        Next
                        .EndUpdate()
                        ' The totals row holds the debit and credit sums. Their difference equals
                        ' the running balance of the last row.
                        flxTotal(0, flxLCol.DRAMT) = CLBALDR.ToString("0.00")
                        flxTotal(0, flxLCol.CRAMT) = CLBALCR.ToString("0.00")
                        flxTotal(0, flxLCol.BAL) = (CLBALDR - CLBALCR).ToString("0.00")
                    End With
                    LoadLedger = True
                End If
            Catch ex As Exception
                LoadLedger = False
                XtraMessageBox.Show("[LoadLedger]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                DT.Dispose()
                ' The wait cursor is reset in Finally so it clears on both success and failure.
                Cursor = Cursors.Default
            End Try
        End Using
    End Function

    Private Sub RB_FILTER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RB_FILTER.KeyPress
        ' Enter (character 13) selects the whole search text, so the next typing replaces it.
        If Asc(e.KeyChar) = 13 Then
            txtSearch.SelectAll()
        End If
    End Sub

#End Region

End Class
