' This code drives the menu and account pickers of the auto-entry form. Picking a top menu in
' imgListMenus reloads its submenus into cmbMenu. It also resets the reverse, quantity/rate and
' company controls according to the menu's position. Selecting a submenu calls SetMenuData, which
' reloads the account list, selects the menu's linked account and stores its template id in
' EPT_ID. The reverse option either clears the pay/receive fields or lists Payments or Receipts
' menus with their balances. Chosen ids travel in each combo's Tag, and EnableCtrls switches the
' whole input surface at once.
Option Strict On
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.CURRENCY_CALC
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Setting cmbMenu.SelectedIndex below raises cmbMenu_SelectedIndexChanged, so SetMenuData runs
    ''' before the control resets that follow in this method. The pay/receive fields are cleared
    ''' here directly because assigning rbReverse.SelectedIndex = 0 raises its change handler only
    ''' when the index actually changes.
    ''' </summary>
    Private Sub imgListMenus_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles imgListMenus.SelectedIndexChanged
        Dim dt As New DataTable
        Dim sqlStr As String = "select MenuType,MenuDesc from menumaster where (ParantMenu=@ParantMenu);"
        Try
            lblMenuName.Text = imgListMenus.Text.ToUpper
            Using da As New MySqlDataAdapter(sqlStr, CONN)
                da.SelectCommand.Parameters.AddWithValue("@ParantMenu", imgListMenus.Text)
                da.Fill(dt)
            End Using
            ' Tag and EPT_ID are cleared first. If the new top menu has no submenus, no selection
            ' is made and SetMenuData never runs, so neither value keeps a stale id.
            cmbMenu.Text = ""
            cmbMenu.Tag = 0
            EPT_ID = 0
            With cmbMenu.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Items.Add(New ItemData2(CStr(dr.Item("MenuDesc")), CInt(dr.Item("MenuType"))))
                Next
                .EndUpdate()
            End With
            ' Only with at least one submenu. Selecting the first raises
            ' cmbMenu_SelectedIndexChanged, which loads that submenu's account and template.
            If cmbMenu.Properties.Items.Count > 0 Then cmbMenu.SelectedIndex = 0
            flx_AddLess.Enabled = False
            rbDrCr.Enabled = False
            ' The Dr/Cr choice is disabled and set to its first entry for every menu. Only the
            ' Case Else branch below enables it again.
            rbDrCr.SelectedIndex = 0
            '---------------PIT FOR REVERSE-----------------------
            cmbPayRecMenu.Tag = 0
            cmbPayRecMenu.Text = ""
            cmbPayRecMenu.Enabled = False
            txtPayRecBal.Enabled = False
            txtPayRecAc.Enabled = False
            txtPayRecAc.Text = ""
            txtPayRecBal.Text = "0.00"
            '-----------ENABLE ITEM SALES QTY RATE------------------------
            txtQty.Enabled = False
            txtRate.Enabled = False
            '----------ENABLE CHK_CMB_COMP_AC COMPANY OPTION BUTTON---------------------------
            Me.CHK_CMB_COMP_AC.Enabled = False
            '---------------------------------------------
            Select Case imgListMenus.SelectedIndex
                Case 0  'Sales
                    rbReverse.Properties.Items(0).Enabled = True   'NORMAL
                    rbReverse.Properties.Items(1).Enabled = True   'REVERSE OF 
                    rbReverse.Properties.Items(2).Enabled = False   'AUTO
                    flx_AddLess.Enabled = True
                    txtQty.Enabled = True
                    txtRate.Enabled = True
                Case 1  'Purchase
                    rbReverse.Properties.Items(0).Enabled = True   'NORMAL
                    rbReverse.Properties.Items(1).Enabled = False   'REVERSE OF 
                    rbReverse.Properties.Items(2).Enabled = True  'AUTO
                    flx_AddLess.Enabled = True
                    txtQty.Enabled = True
                    txtRate.Enabled = True
                ' For receipts and payments, none of the three reverse options can be picked. The
                ' company account checkbox is the only option enabled here.
                Case 2, 3 'RECEIPTS AND PAYMENTS
                    rbReverse.Properties.Items(0).Enabled = False   'NORMAL
                    rbReverse.Properties.Items(1).Enabled = False   'REVERSE OF 
                    rbReverse.Properties.Items(2).Enabled = False   ' AUTO
                    cmbPayRecMenu.Enabled = False
                    txtPayRecBal.Enabled = False
                    txtPayRecAc.Enabled = False
                    Me.CHK_CMB_COMP_AC.Enabled = True
                ' Any top menu after the first four gets all three reverse options, the Dr/Cr
                ' choice and the company checkbox. It leaves the add/less grid and quantity/rate
                ' disabled.
                Case Else
                    rbReverse.Properties.Items(0).Enabled = True   'NORMAL
                    rbReverse.Properties.Items(1).Enabled = True   'REVERSE OF 
                    rbReverse.Properties.Items(2).Enabled = True  'AUTO
                    rbDrCr.Enabled = True
                    Me.CHK_CMB_COMP_AC.Enabled = True
            End Select
            ' Returning to the first option raises rbReverse_SelectedIndexChanged when the index
            ' was not already 0. The line after this keeps cmbPayRecMenu disabled in either case.
            rbReverse.SelectedIndex = 0
            cmbPayRecMenu.Enabled = False
        Catch ex As Exception
            XtraMessageBox.Show("[Select Menu]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The chosen item's ID is kept in Tag. Only a positive id loads menu data. With an id of 0 the
    ''' user gets a warning, and the account selection and EPT_ID stay as they were.
    ''' </summary>
    Private Sub cmbMenu_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbMenu.SelectedIndexChanged
        If cmbMenu.SelectedIndex < 0 Then Exit Sub
        Dim Iditm As ItemData2 = DirectCast(cmbMenu.Properties.Items(cmbMenu.SelectedIndex), ItemData2)
        cmbMenu.Tag = Iditm.ID
        If Val(cmbMenu.Tag) > 0 Then
            SetMenuData(CInt(Val(cmbMenu.Tag)))
        Else
            XtraMessageBox.Show("Invalid menu type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Finds the account and template linked to a submenu type. pMenuType is an Integer, so the
    ''' concatenated condition holds only digits. Only the first returned row is used.
    ''' </summary>
    Private Sub SetMenuData(ByVal pMenuType As Integer)
        Dim dt As New DataTable, sqlStr As String = ""
        Try
            EPT_ID = 0
            lblMenuName.Text = imgListMenus.Text.ToUpper
            sqlStr = "SELECT accountmaster.TrnasID as ID,concat(AcName,' [',AcFlatNo,' ',CityName,']') as ACCOUNT,TemplateID FROM menumaster INNER JOIN accountmaster ON (menumaster.AcTrnasID = accountmaster.TrnasID) WHERE (menumaster.MenuType =" & pMenuType & ");"
            Using da As New MySqlDataAdapter(sqlStr, CONN)
                da.Fill(dt)
            End Using
            ' LoadAccount must run first, because SetAccountIndex below searches the items it
            ' loads.
            LoadAccount()
            If dt.Rows.Count > 0 Then
                ' Text and Tag are set directly, then SetAccountIndex moves the selection to the
                ' matching item, whose change handler rewrites Tag from that item. If the account
                ' was filtered out by LoadAccount (for example a sales menu linked to an account
                ' whose AcType is neither 1 nor 2), the values set here stand.
                cmbMenuAc.Text = CStr(dt.Rows(0).Item("ACCOUNT"))
                cmbMenuAc.Tag = dt.Rows(0).Item("ID")
                EPT_ID = CInt(dt.Rows(0).Item("TemplateID"))
                SetAccountIndex(CStr(dt.Rows(0).Item("ACCOUNT")))
            Else
                ' With no linked account, the first account in the reloaded list is selected.
                cmbMenuAc.SelectedIndex = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetMenuData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' A case-insensitive linear search on each item's ToString, where the first match wins. When
    ''' nothing matches, the current selection is left unchanged.
    ''' </summary>
    Private Sub SetAccountIndex(ByVal pItem As String)
        Try
            With cmbMenuAc
                For n = 0 To .Properties.Items.Count - 1
                    If .Properties.Items(n).ToString.ToUpper = pItem.ToUpper Then
                        .SelectedIndex = n
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountIndex]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub rbDayFilters_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles rbDayFilters.SelectedIndexChanged
        ' The custom-day spinner is usable only when the third day filter is chosen.
        spinCustDay.Enabled = (rbDayFilters.SelectedIndex = 2)
    End Sub
    ''' <summary>
    ''' The day filter is reset to its first option and the spinner to 1 before the interval decides
    ''' what is enabled. Resetting the filter raises rbDayFilters_SelectedIndexChanged when the
    ''' index changes, which disables the spinner.
    ''' </summary>
    Private Sub cmbPerid_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPerid.SelectedIndexChanged
        rbDayFilters.SelectedIndex = 0
        spinCustDay.Text = "1"
        rbDayFilters.Enabled = True
        TXT_ENTRY_CNT.Enabled = False
        Select Case Validator.GetInterval(cmbPerid.Text)
            Case verify.GARRETRA_DATEINTERVAL.DAILY
                rbDayFilters.Enabled = False
                spinCustDay.Enabled = False
            Case verify.GARRETRA_DATEINTERVAL.MONTHLY
                rbDayFilters.Enabled = True
                spinCustDay.Enabled = False
            ' A limited interval is the only case that enables the entry count. The day filter
            ' stays enabled and the spinner keeps whatever the filter handler left.
            Case verify.GARRETRA_DATEINTERVAL.LIMITED
                TXT_ENTRY_CNT.Enabled = True
            ' Any other interval turns off the day filter and enables the spinner for a custom
            ' day.
            Case Else
                rbDayFilters.Enabled = False
                spinCustDay.Enabled = True

        End Select
    End Sub
    ''' <summary>
    ''' Loads the account groups ordered by group type, then name. Items.Clear leaves no selection,
    ''' so selecting index 0 raises cmbAcGrup_SelectedIndexChanged, which stores the group id in
    ''' Tag. The explicit GetAcgroups call runs after that.
    ''' </summary>
    Private Sub LoadGroups()
        Dim dt As New DataTable, sqlStr As String = ""
        Try
            sqlStr = "select TrnasID,AcGpName from acgroupmaster order by AcGpType,AcGpName;"
            Using da As New MySqlDataAdapter(sqlStr, CONN)
                da.Fill(dt)
            End Using
            With cmbAcGrup.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Items.Add(New ItemData2(CStr(dr.Item("AcGpName")), CInt(dr.Item("TrnasID"))))
                Next
                .EndUpdate()
            End With
            cmbAcGrup.SelectedIndex = 0
            GetAcgroups()
        Catch ex As Exception
            XtraMessageBox.Show("[LoadGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the add/less grid with one row per entry that has an account and is not sourced on
    ''' pieces or quantity. Row 0 is the header, so 3 entries give Rows.Count = 4.
    ''' </summary>
    Private Sub LoadAddLess()
        Dim dt As New DataTable, sqlStr As String = "", cnt As Integer = 0
        Try
            sqlStr = "select * from addless_master where (AcTrnasID>0) and (ALSourceVal not like 'On Pieces' and ALSourceVal not like 'On Quantity') order by ShowOrder,ALDescptn;"
            Using da As New MySqlDataAdapter(sqlStr, CONN)
                da.Fill(dt)
            End Using
            With flx_AddLess
                .BeginUpdate()
                .Rows.Count = dt.Rows.Count + 1
                For Each dr As DataRow In dt.Rows
                    cnt += 1
                    ' Each source column is copied into the grid column of the same name, so the
                    ' grid needs a column for every copied name. ShowOrder and CompanyID are
                    ' skipped. SEL is not copied but becomes an unchecked checkbox.
                    For Each dc As DataColumn In dt.Columns
                        If dc.ColumnName.ToUpper = "SHOWORDER" Or dc.ColumnName.ToUpper = "COMPANYID" Then

                        ElseIf dc.ColumnName.ToUpper <> "SEL" Then
                            .Item(cnt, dc.ColumnName) = dr.Item(dc.ColumnName)
                        Else
                            .SetCellCheck(cnt, .Cols("SEL").Index, CheckEnum.Unchecked)
                        End If
                        ' The serial number is the row counter with two digits. For example, the
                        ' 7th entry shows 07.
                        .Item(cnt, flxALCols.SrNo) = cnt.ToString("00")
                    Next
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the reverse-entry menu list. Option 1 lists Payments menus and option 2 lists
    ''' Receipts menus. The caller invokes this only when rbReverse is not on 0.
    ''' </summary>
    Private Sub LoadPayRecMenus()
        Dim dt As New DataTable, sqlStr As String = ""
        Try
            With cmbPayRecMenu.Properties
                .BeginUpdate()
                .Items.Clear()
                Select Case CInt(rbReverse.SelectedIndex)  ' 1=Rev Of ,2=autot
                    Case 1
                        sqlStr = "select menumaster.`MenuDesc`,menumaster.`MenuType`, menumaster.`AcTrnasID`,concat(accountmaster.`AcName`,' [',accountmaster.`accode`,']') as accode,accountmaster.`AcName` as account, " & _
                        "ifnull(sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`),0) as bal from menumaster left join `accountmaster` on (menumaster.`AcTrnasID`=accountmaster.`TrnasID`) " & _
                        "left join garretra on (garretra.`AcTrnasID`=menumaster.`AcTrnasID` and garretra.`CompanyID`=" & COMPANY_ID & ") where " & _
                        "menumaster.`ParantMenu`='Payments' group by menumaster.`MenuType` order by menumaster.`MenuType` "

                    Case 2

                        sqlStr = "select menumaster.`MenuDesc`,menumaster.`MenuType`, menumaster.`AcTrnasID`,concat(accountmaster.`AcName`,' [',accountmaster.`accode`,']') as accode,accountmaster.`AcName` as account, " & _
                                      "ifnull(sum(garretra.`DrAmount`)-sum(garretra.`CrAmount`),0) as bal from menumaster left join `accountmaster` on (menumaster.`AcTrnasID`=accountmaster.`TrnasID`) " & _
                                      "left join garretra on (garretra.`AcTrnasID`=menumaster.`AcTrnasID` and garretra.`CompanyID`=" & COMPANY_ID & ") where " & _
                                      "menumaster.`ParantMenu`='Receipts' group by menumaster.`MenuType` order by menumaster.`MenuType` "

                End Select
                Using da As New MySqlDataAdapter(sqlStr, CONN)
                    da.Fill(dt)
                End Using

                For Each dr As DataRow In dt.Rows
                    ' ItemData5 carries everything cmbAccount_SelectedIndexChanged later copies
                    ' into the pay/receive fields: description, menu type, account name, name with
                    ' code, account id and balance.
                    .Items.Add(New ItemData5(CStr(dr.Item("MenuDesc")), CInt(dr.Item("MenuType")), CStr(dr.Item("account")), CStr(dr.Item("accode")), CInt(dr.Item("AcTrnasID")), CDbl(dr.Item("bal"))))
                Next
                .EndUpdate()
            End With
            ' Selecting the first menu raises the handler that fills the account and balance
            ' fields.
            If cmbPayRecMenu.Properties.Items.Count > 0 Then cmbPayRecMenu.SelectedIndex = 0
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPayRecMenus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The account list depends on the top menu. Sales and purchase show AcType 1 or 2, receipts
    ''' and payments show cash or bank accounts, and any other menu shows all accounts. The first
    ''' account is then selected. With no rows, dt.Rows(0) throws and the catch shows the message.
    ''' </summary>
    Private Sub LoadAccount()
        Dim dt As New DataTable, sqlStr As String = ""
        Try
            Select Case imgListMenus.SelectedIndex
                Case 0, 1
                    sqlStr = "select concat(AcName,' [',AcFlatNo,' ',CityName,']') as ACCOUNT,TrnasID from accountmaster where (AcType=1 or AcType=2) order by AcName;"
                Case 2, 3
                    sqlStr = "select concat(AcName,' [',AcFlatNo,' ',CityName,']') as ACCOUNT,TrnasID from accountmaster where (AC_TR_TYPE='CASH' OR AC_TR_TYPE='BANK') order by AcName;"
                Case Else
                    sqlStr = "select concat(AcName,' [',AcFlatNo,' ',CityName,']') as ACCOUNT,TrnasID from accountmaster order by AcName;"
            End Select
            Using da As New MySqlDataAdapter(sqlStr, CONN)
                da.Fill(dt)
            End Using
            With cmbMenuAc.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Items.Add(New ItemData2(CStr(dr.Item("ACCOUNT")), CInt(dr.Item("TrnasID"))))
                Next
                .EndUpdate()
            End With
            SetAccountIndex(CStr(dt.Rows(0).Item("ACCOUNT")))
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub SelectAllAccounts(ByVal selet As Boolean)
        Try
            With flxAccount
                ' Starts at row 1 so the header row is never checked.
                For r = 1 To .Rows.Count - 1
                    If selet Then
                        .SetCellCheck(r, acCol.Sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(r, acCol.Sel, CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAllAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Switches every input control together. Unlike the per-menu rules in
    ''' imgListMenus_SelectedIndexChanged, it enables or disables add/less, quantity, rate and the
    ''' company checkbox regardless of menu.
    ''' </summary>
    Private Sub EnableCtrls(ByVal pEnable As Boolean)
        Try
            imgListMenus.Enabled = pEnable
            cmbMenu.Enabled = pEnable
            cmbMenuAc.Enabled = pEnable
            rbReverse.Enabled = pEnable
            cmbPayRecMenu.Enabled = pEnable
            btnRefresh.Enabled = pEnable
            btnGenerate.Enabled = pEnable
            btnSave.Enabled = pEnable
            flxAccount.Enabled = pEnable
            chkSelAll.Enabled = pEnable
            flxEntry.Enabled = pEnable
            flx_AddLess.Enabled = pEnable
            cmbAcGrup.Enabled = pEnable
            txtFrom.Enabled = pEnable
            txtTo.Enabled = pEnable
            cmbPerid.Enabled = pEnable
            cmbOmtDay.Enabled = pEnable
            txtQty.Enabled = pEnable
            txtRate.Enabled = pEnable
            txtAmount.Enabled = pEnable
            rbSetAmount.Enabled = pEnable
            txtRemarks.Enabled = pEnable
            '---------------------------------------
            '--enable company control option
            '-------------------------------------------
            Me.CHK_CMB_COMP_AC.Enabled = pEnable

        Catch ex As Exception
            XtraMessageBox.Show("[EnableCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub chkSelAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSelAll.CheckedChanged
        SelectAllAccounts(chkSelAll.Checked)
        ' Save stays enabled only while at least one account is selected after the change.
        btnSave.Enabled = (GetSelectedItems() > 0)
    End Sub
    Private Sub cmbAcGrup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAcGrup.SelectedIndexChanged
        If cmbAcGrup.SelectedIndex < 0 Then Exit Sub
        Dim Iditm As ItemData2 = DirectCast(cmbAcGrup.Properties.Items(cmbAcGrup.SelectedIndex), ItemData2)
        ' The group id is stored before GetAcgroups runs, so the call sees the new group.
        cmbAcGrup.Tag = Iditm.ID
        GetAcgroups()
    End Sub
    Private Sub lblMenuAc_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbMenuAc.SelectedIndexChanged
        If cmbMenuAc.SelectedIndex < 0 Then Exit Sub
        Dim Iditm As ItemData2 = DirectCast(cmbMenuAc.Properties.Items(cmbMenuAc.SelectedIndex), ItemData2)
        ' Keeps Tag equal to the selected account's ID. SetMenuData relies on this when
        ' SetAccountIndex moves the selection.
        cmbMenuAc.Tag = Iditm.ID
    End Sub

    Private Sub cmbAccount_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPayRecMenu.SelectedIndexChanged
        If cmbPayRecMenu.SelectedIndex < 0 Then Exit Sub
        Dim idm As ItemData5 = DirectCast(cmbPayRecMenu.Properties.Items(cmbPayRecMenu.SelectedIndex), ItemData5)
        ' The menu type goes into Tag, and the account id and plain name are held in the Tags of
        ' the account and balance boxes. The balance is shown with two decimals, so 3800 becomes
        ' 3800.00.
        cmbPayRecMenu.Tag = idm.MenyType
        txtPayRecAc.Text = idm.AccountNameWithCode
        txtPayRecAc.Tag = idm.AccountID
        txtPayRecBal.Text = Val(idm.AccountBalance).ToString("0.00")
        txtPayRecBal.Tag = idm.AccountName
    End Sub
    Private Sub rbReverse_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles rbReverse.SelectedIndexChanged
        ' Option 0 clears and disables the pay/receive fields. Any other option reloads the list,
        ' because its contents depend on which option is chosen.
        Select Case CInt(rbReverse.SelectedIndex)
            Case 0
                cmbPayRecMenu.Tag = 0
                cmbPayRecMenu.Text = ""
                cmbPayRecMenu.Enabled = False
                txtPayRecAc.Enabled = False
                txtPayRecAc.Text = ""
                txtPayRecBal.Enabled = False
                txtPayRecBal.Text = "0.00"

            Case Else
                LoadPayRecMenus()
                cmbPayRecMenu.Enabled = True
                txtPayRecAc.Enabled = True
                txtPayRecBal.Enabled = True
        End Select
    End Sub
End Class
