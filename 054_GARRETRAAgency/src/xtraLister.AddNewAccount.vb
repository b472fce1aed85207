' Adds a new customer, salesman or supplier account from the lister form, using tab pages as
' steps. Page 0 is the lister, page 1 the new-account entry and page 2 the account-group picker.
' Add New loads the lookup lists, selects a default group and switches to page 1. Each edit of the
' account name regenerates the account code. Save writes the account and returns to page 0 with
' the new name and code in the search box. Steps pass data through control Tag properties:
' txtAcGroups.Tag holds the group id, lblAcGrp.Tag the group code, lblAcCode.Tag the code's
' numeric part, and cmbState.Tag and cmbCompany.Tag the selected ids.
Imports System.Data
Imports System.Data.Odbc
Imports GARRETRA.Common
Imports System.ComponentModel
Imports GARRETRA.Common.Data.SQL_Query
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Core.Config


Partial Public Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Routes shortcut keys to the button for the page that is showing, so each shortcut runs the
    ''' same code as a click. Each check requires its exact modifier combination, so Shift+Escape or
    ''' Ctrl+Alt+S do nothing.
    ''' </summary>
    Private Sub xtraLister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape maps to a different cancel or back button on each of pages 0 to 3.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            If tabCtrl.SelectedTabPageIndex = 0 Then btnCancel.PerformClick()
            If tabCtrl.SelectedTabPageIndex = 1 Then btnBack.PerformClick()
            If tabCtrl.SelectedTabPageIndex = 2 Then btnAcGrpBack.PerformClick()
            If tabCtrl.SelectedTabPageIndex = 3 Then btnLedgerBack.PerformClick()
        End If
        ' Ctrl+S saves only on pages 1 and 2; on the other pages it is ignored.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            If tabCtrl.SelectedTabPageIndex = 1 Then
                btnSave.PerformClick()
            ElseIf tabCtrl.SelectedTabPageIndex = 2 Then
                btnAcgrpSave.PerformClick()
            End If
        End If
        ' On page 0, F2 starts a new account; on page 1 it opens the group picker, as the message
        ' in btnSave_Click tells the user.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F2 Then
            If tabCtrl.SelectedTabPageIndex = 0 Then
                btnaddNew.PerformClick()
            ElseIf tabCtrl.SelectedTabPageIndex = 1 Then
                btnaddnewGrp.PerformClick()
            End If
        End If
        ' Ctrl+L, Ctrl+E and Ctrl+H act only on the lister page.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.L Then
            If tabCtrl.SelectedTabPageIndex = 0 Then btnLedger.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.E Then
            If tabCtrl.SelectedTabPageIndex = 0 Then CMB_FIELDS.Focus()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.H Then
            If tabCtrl.SelectedTabPageIndex = 0 Then
                txtSearch.SelectAll()
                txtSearch.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The heading depends on the account type; any other type keeps the label's previous text.
    ''' </summary>
    Private Sub btnaddNew_Click(sender As System.Object, e As System.EventArgs) Handles btnaddNew.Click
        Select Case _AccountTypes
            Case ACCOUNTTYPES.CUSTOMER
                lblNewType.Text = "Add New Customer"
            Case ACCOUNTTYPES.SALESMAN
                lblNewType.Text = "Add New Sales Man"
            Case ACCOUNTTYPES.SUPPLIER
                lblNewType.Text = "Add New Supplier"
        End Select
        PrepareAddNew()
    End Sub
    ''' <summary>
    ''' Masters are loaded before the page switch, so the lists are already filled when page 1
    ''' appears. The name is prefilled with the search text up to its first "[", which strips the "
    ''' [code]" suffix that btnSave_Click writes. For example, "ABC [X1]" gives "ABC". An empty
    ''' search box gives an empty name, which leaves Save disabled.
    ''' </summary>
    Private Sub PrepareAddNew()
        Try
            LoadMasters()
            tabCtrl.SelectedTabPageIndex = 1
            txtAccount.Text = txtSearch.Text.Split("[")(0).Trim()
            txtAccount.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareAddNew]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the default group and the party list, then fills the city, state, company and
    ''' transporter lists. City and transporter lists hold plain names, because their text is saved
    ''' directly. State and company lists hold ItemData2 entries, whose id the SelectedIndexChanged
    ''' handlers copy into Tag. All loads share one Try, so a failing query skips every list after
    ''' it.
    ''' </summary>
    Private Sub LoadMasters()
        Dim dt As New DataTable
        Try
            SetAcGroup()
            LoadAccounts()


            dt = _Services.GetCityMaster(_CONN).Tables(0)
            With cmbCity.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each r As DataRow In dt.Rows
                    .Items.Add(r("CityName"))
                Next
                .EndUpdate()
            End With
            dt.Clear()

            dt = _Services.GetStateMaster(_CONN).Tables(0)
            With cmbState.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each r As DataRow In dt.Rows
                    .Items.Add(New ItemData2(r("StName"), r("TrnasID")))
                Next
                .EndUpdate()
            End With
            dt.Clear()

            dt = _Services.GetCompanies(_CONN, 0).Tables(0)
            With cmbCompany.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each r As DataRow In dt.Rows
                    .Items.Add(New ItemData2(r("CoName"), r("TrnasID")))
                Next
                .EndUpdate()
                ' Selecting the first company raises cmbCompany_SelectedIndexChanged, which gives
                ' cmbCompany.Tag a default id before the user picks one.
                cmbCompany.SelectedIndex = 0
            End With
            dt.Clear()

            dt = _Services.GetTransporterMaster(_CONN).Tables(0)
            With cmbTranpo.Properties
                .BeginUpdate()
                .Items.Clear()
                Dim r As DataRow
                For Each r In dt.Rows
                    .Items.Add(r("TrnsName"))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Puts the caret at the end so a prefilled name can be extended rather than overwritten.
    ''' </summary>
    Private Sub txtAccount_Enter(sender As Object, e As System.EventArgs) Handles txtAccount.Enter
        txtAccount.SelectionStart = txtAccount.Text.Length
    End Sub
    Private Sub cmbState_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbState.SelectedIndexChanged
        ' A negative index means nothing is selected; Tag then keeps its previous id.
        If cmbState.SelectedIndex < 0 Then Return
        Dim itm As ItemData2 = cmbState.Properties.Items(cmbState.SelectedIndex)
        ' The state id stored here is what btnSave_Click sends as the state, read with Val.
        cmbState.Tag = itm.b
    End Sub
    Private Sub cmbCompany_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        If cmbCompany.SelectedIndex < 0 Then Return
        Dim itm As ItemData2 = cmbCompany.Properties.Items(cmbCompany.SelectedIndex)
        cmbCompany.Tag = itm.b
    End Sub
    ''' <summary>
    ''' Every keystroke regenerates the code from the group name, the account name and the group
    ''' code in lblAcGrp.Tag. A blank or whitespace-only name disables Save instead.
    ''' </summary>
    Private Sub txtAccount_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAccount.TextChanged
        If txtAccount.Text.Trim.Length > 0 Then
            txtCode.Text = _Validator.GetAccode(_Validator.GenerateACCode(txtAcGroups.Text, txtAccount.Text, _CONN, lblAcGrp.Tag), 6)
            lblAcCode.Tag = GetCodeNumericPart(txtCode.Text)
            btnSave.Enabled = True
        Else
            btnSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps only the digit characters, reading one at a time with 1-based Mid$, then converts them
    ''' with Val. For example, "AB0012" gives "0012" and returns "12", because leading zeros are
    ''' lost. A code with no digits returns "0".
    ''' </summary>
    Private Function GetCodeNumericPart(ByVal paccode As String) As String
        Dim CD As String = ""
        Dim ch As Char = Nothing
        Try
            paccode = paccode.Trim
            For x As Integer = 1 To paccode.Length
                ch = Mid$(paccode, x, 1)
                If IsNumeric(ch) Then
                    CD &= ch
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetCodeNumericPart]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return Val(CD)
    End Function
    ''' <summary>
    ''' The default group is taken from the most recently inserted account, the one with the highest
    ''' TrnasID, whose AC_TR_TYPE matches: 'SALE' for customers and salesmen, 'PURC' for suppliers.
    ''' The sale query left-joins and substitutes a space for missing names. The purchase query
    ''' inner-joins, so accounts without a group row are skipped.
    ''' </summary>
    Private Sub SetAcGroup()
        Dim Qrystring As String = ""
        Dim dt As New DataTable
        Try
            Select Case _AccountTypes
                Case ACCOUNTTYPES.CUSTOMER, ACCOUNTTYPES.SALESMAN
                    Qrystring = "select ifnull(accountmaster.`AcGpName`,space(1)) as AcGpName,accountmaster.`AcTypeGrpID`,ifnull(acgroupmaster.AcCd,space(1)) as AcCd from accountmaster left join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID) where accountmaster.`AC_TR_TYPE`='SALE' ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
                Case ACCOUNTTYPES.SUPPLIER
                    Qrystring = "select accountmaster.`AcGpName`,accountmaster.`AcTypeGrpID`,acgroupmaster.AcCd FROM accountmaster inner join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID) where accountmaster.`AC_TR_TYPE`='PURC' ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
            End Select
            dt = _Services.ExecuteQuery(Qrystring, _CONN).Tables(0)
            ' If no row matches, the group fields keep their values and txtAcGroups stays
            ' editable. When a default is found, the field is locked.
            If dt.Rows.Count > 0 Then
                txtAcGroups.Text = dt.Rows(0)("AcGpName")
                txtAcGroups.Tag = dt.Rows(0)("AcTypeGrpID")
                lblAcGrp.Tag = dt.Rows(0)("AcCd")
                txtAcGroups.Properties.ReadOnly = True
                txtAcGroups.TabStop = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetAcGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the party-group list with every account, shown as "name [flatno city]" and sorted by
    ''' name. The image is 1 for accounts that IsPartyMainGroup reports as main groups and 0
    ''' otherwise; this takes one check per row.
    ''' </summary>
    Private Sub LoadAccounts()
        Dim dt As New DataTable
        Dim Qrystring As String = ""
        Try
            Qrystring = "select accountmaster.`trnasid`,concat(`accountmaster`.acname,' [',`accountmaster`.acflatno,space(1),accountmaster.`cityname`,']') as acname,trim(concat(`accountmaster`.acflatno,' ',`accountmaster`.acstreetrd,' ',`accountmaster`.acothers,' ',accountmaster.`cityname`,' ',upper(ifnull(`statemaster`.stname,space(1))))) as address from `accountmaster` left outer join `statemaster` on (`accountmaster`.acstate = `statemaster`.trnasid) order by accountmaster.`acname`;"

            dt = _Services.ExecuteQuery(Qrystring, _CONN).Tables(0)
            With cmbPartyGrp.Properties
                .ImmediatePopup = True
                .BeginUpdate()
                .Items.Clear()
                ' The blank first item has value 0, meaning no party group; it is selected at the
                ' end of the method.
                .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(" ", 0, 0))
                For Each r As DataRow In dt.Rows
                    If _COMNFUNC.IsPartyMainGroup(r("TrnasID"), _CONN) = True Then
                        .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r("ACNAME"), r("TrnasID"), 1))
                    Else
                        .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(r("ACNAME"), r("TrnasID"), 0))
                    End If
                Next
                .EndUpdate()
            End With
            cmbPartyGrp.SelectedIndex = 0
            cmbPartyGrp.EditValue = 0
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs only while the shop field is empty. If a party is chosen, the user may copy its
    ''' details. Otherwise a new item with the uppercased account name, value 0 and image 1 is added
    ''' and selected, so each such leave appends another item.
    ''' </summary>
    Private Sub cmbPartyGrp_Leave(sender As Object, e As System.EventArgs) Handles cmbPartyGrp.Leave
        If txtShop.Text.Trim.Length = 0 Then
            If Val(cmbPartyGrp.EditValue) > 0 Then
                If XtraMessageBox.Show("Do you want to fill details with party group data?", _
                                       My.Application.Info.Title, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    SetAccountDetails()
                End If
            Else
                cmbPartyGrp.SelectedIndex = cmbPartyGrp.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(txtAccount.Text.ToUpper(), 0, 1))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the chosen party's address, reference, terms, phone, city and state into the form.
    ''' Only state, company and transporter are null-guarded by the query. If the id matches no row,
    ''' Rows(0) throws and the warning appears with no fields changed.
    ''' </summary>
    Private Sub SetAccountDetails()
        Dim Qrystring As String = ""
        Dim dt As New DataTable
        Try
            Qrystring = "select accountmaster.trnasid,accountmaster.acname,accountmaster.acflatno,accountmaster.acstreetrd,ifnull(statemaster.stname,space(1)) as stname,accountmaster.acphone,accountmaster.cityname,ifnull(`companymaster`.coname,space(1)) as coname,accountmaster.`reference` as ref,accountmaster.`acterms` as terms,ifnull(transportermaster.`trnsname`,space(1)) as transport from accountmaster left outer join statemaster on (accountmaster.acstate = statemaster.trnasid) left outer join `transportermaster` on (accountmaster.`trnsprtrcode` = transportermaster.trnasid) left outer join `companymaster` on (accountmaster.coid_agncy = `companymaster`.trnasid) where accountmaster.`trnasid`=" & Val(cmbPartyGrp.EditValue) & ";"
            dt = _Services.ExecuteQuery(Qrystring, _CONN).Tables(0)
            txtShop.Text = dt.Rows(0)("AcFlatNo")
            txtStreet.Text = dt.Rows(0)("AcStreetRd")
            cmbRefItem.Text = dt.Rows(0)("ref")
            txtRemTerms.Text = dt.Rows(0)("terms")
            txtPhone.Text = dt.Rows(0)("AcPhone")
            _COMNFUNC.SetComboSelectedIndex(cmbCity, dt.Rows(0)("CityName"), False)
            _COMNFUNC.SetComboSelectedIndex(cmbState, dt.Rows(0)("StName"), False)
            ' Suppliers get a blank transporter and company id 0, whatever the party has stored.
            Select Case _AccountTypes
                Case ACCOUNTTYPES.CUSTOMER, ACCOUNTTYPES.SALESMAN
                    cmbTranpo.Text = dt.Rows(0)("transport")
                    _COMNFUNC.SetComboSelectedIndex(cmbCompany, dt.Rows(0)("CoName"), False)
                Case Else
                    cmbTranpo.Text = ""
                    cmbCompany.Tag = 0
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountDetails]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim actp As String = ""

        ' The transaction type matches the one SetAcGroup used to choose the default group.
        Select Case _AccountTypes
            Case ACCOUNTTYPES.CUSTOMER, ACCOUNTTYPES.SALESMAN
                actp = "SALE"
            Case Else
                actp = "PURC"
        End Select
        ' Val of an empty Tag is 0, so a missing default group and an unchosen group both block
        ' the save.
        If Val(txtAcGroups.Tag) = 0 Then
            XtraMessageBox.Show("Invalid Account Group." & vbNewLine & _
                                "To select from existed or add as new press F2.", _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btnaddnewGrp.Focus()
        Else
            With _comndataserver
                ' Only a successful save changes the search text and leaves the page; on failure
                ' the entered data stays for correction.
                If .SaveShortAccountMaster(txtAcGroups.Text, _
                        Val(txtAcGroups.Tag), _
                        Val(lblAcCode.Tag), txtCode.Text, 3, _
                        txtAccount.Text.Trim, _
                        Val(cmbPartyGrp.EditValue), _
                        txtShop.Text.Trim, _
                        txtStreet.Text.Trim, "", _
                        CType(cmbCity, TextEdit).Text.Trim, _
                        CType(cmbTranpo, TextEdit).Text.Trim, _
                        Val(cmbState.Tag), _
                        CType(cmbRefItem, TextEdit).Text.Trim, _
                        txtRemTerms.Text.Trim, _
                        Val(cmbCompany.Tag), _
                        txtPhone.Text.Trim, _
                        actp, CHK_COMM.Checked, Val(TXT_BROK_PERC.Text), _
                        "", "", "", _CONN, "", "", "", "", 0, 0, "") Then
                    ' Builds "name [code]", for example "ABC [X1]", which PrepareAddNew splits
                    ' back to "ABC" on the next Add New.
                    txtSearch.Text = (txtAccount.Text.Trim & " [" & txtCode.Text.Trim & "]").Trim
                    btnBack.PerformClick()
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Lists only groups with AcGpType 3. It starts with a blank item of id 0, which leads
    ''' btnAcgrpSave_Click to create a new group rather than select one.
    ''' </summary>
    Private Sub LoadAcGroups()
        Dim Qrystring As String = ""
        Dim dt As New DataTable
        Try
            Qrystring = "select TrnasID,AcGpName,AcCd from acgroupmaster where (AcGpType=3);"
            dt = _Services.ExecuteQuery(Qrystring, _CONN).Tables(0)
            With cmbAcGroupNew
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                .Properties.Items.Add(New ItemData3("", 0, ""))
                If dt.Rows.Count > 0 Then
                    For Each r As DataRow In dt.Rows
                        .Properties.Items.Add(New ItemData3(r("AcGpName"), r("TrnasID"), r("AcCd")))
                    Next
                End If
                .Properties.EndUpdate()
                .SelectedIndex = 0
                .EditValue = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAcGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub btnAcGrpBack_Click(sender As System.Object, e As System.EventArgs) Handles btnAcGrpBack.Click
        tabCtrl.SelectedTabPageIndex = 1
        txtAccount.Focus()
    End Sub
    ''' <summary>
    ''' Groups are reloaded each time the picker opens, so a group created earlier appears in the
    ''' list.
    ''' </summary>
    Private Sub btnaddnewGrp_Click(sender As System.Object, e As System.EventArgs) Handles btnaddnewGrp.Click
        LoadAcGroups()
        tabCtrl.SelectedTabPageIndex = 2
        cmbAcGroupNew.Select()
    End Sub
    Private Sub txtAcGroupNew_TextChanged(sender As Object, e As System.EventArgs) Handles cmbAcGroupNew.TextChanged
        ' Save is enabled for any non-blank text, whether the text matches an existing group or
        ' names a new one.
        btnAcgrpSave.Enabled = (CType(cmbAcGroupNew, TextEdit).Text.Trim.Length > 0)
    End Sub
    Private Sub cmbAcGroupNew_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbAcGroupNew.SelectedIndexChanged
        Try
            ' If the index does not fit an item, as when typed text matches no group, the cast
            ' fails. The Catch then clears the id and code and switches the caption to Save.
            Dim itm As ItemData3 = cmbAcGroupNew.Properties.Items(cmbAcGroupNew.SelectedIndex)
            ' The group id goes to Tag and the group code to lblAcGrpName.Tag; btnAcgrpSave_Click
            ' reads both.
            cmbAcGroupNew.Tag = itm.c
            lblAcGrpName.Tag = itm.item_3
            btnAcgrpSave.Text = "Select [Ctrl+S]"
        Catch ex As Exception
            cmbAcGroupNew.Tag = 0
            lblAcGrpName.Tag = ""
            btnAcgrpSave.Text = "Save [Ctrl+S]"
        End Try
    End Sub
    ''' <summary>
    ''' With an id above 0, the chosen group is copied into the entry page. Otherwise a new group is
    ''' created and the first row of the returned table is used. Both paths regenerate the code,
    ''' since the group changed, then return to page 1.
    ''' </summary>
    Private Sub btnAcgrpSave_Click(sender As System.Object, e As System.EventArgs) Handles btnAcgrpSave.Click
        If Val(cmbAcGroupNew.Tag) > 0 Then
            txtAcGroups.Text = CType(cmbAcGroupNew, TextEdit).Text
            txtAcGroups.Tag = cmbAcGroupNew.Tag
            lblAcGrp.Tag = lblAcGrpName.Tag
            txtCode.Text = _Validator.GetAccode(_Validator.GenerateACCode(txtAcGroups.Text, txtAccount.Text, _CONN, lblAcGrp.Tag), 6)
            lblAcCode.Tag = GetCodeNumericPart(txtCode.Text)
            btnAcGrpBack.PerformClick()
        Else
            ' The name and prefix are saved uppercased. The type is the selected index plus one,
            ' so the first entry is type 1.
            Dim DT As DataTable = _comndataserver.SaveAccountGroupMaster(CType(cmbAcGroupNew, TextEdit).Text.Trim.ToUpper, cmbGrpType.SelectedIndex + 1, txtGrpPrefix.Text.Trim.ToUpper, "1", "0", "0", _CONN)
            ' When nothing is returned, the user stays on the picker and the entry fields are
            ' unchanged.
            If Not IsNothing(DT) Then
                txtAcGroups.Text = DT.Rows(0)("AcGpName")
                txtAcGroups.Tag = DT.Rows(0)("TrnasID")
                lblAcGrp.Tag = DT.Rows(0)("AcCd")
                txtCode.Text = _Validator.GetAccode(_Validator.GenerateACCode(txtAcGroups.Text, txtAccount.Text, _CONN, lblAcGrp.Tag), 6)
                lblAcCode.Tag = GetCodeNumericPart(txtCode.Text)
                btnAcGrpBack.PerformClick()
            End If

        End If
    End Sub
End Class
