' Fills DevExpress combo and checked-combo editors from MySQL with account lists filtered by
' account type, the distinct values of one column, catalogue entries and menu entries. Each method
' builds a SELECT, fills a DataTable through the given connection and copies its rows into the
' editor's items, so items keep the query's ORDER BY order. Most methods also set drop-down on a
' single click and Enter moving to the next control. Errors only raise a warning box and nothing
' is returned, so a failure leaves the editor cleared or partly filled. The first SetMenuComboList
' overload also keeps its rows in the shared DTBLE_MENU table.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Imports GARRETRA

Partial Public Class ControlBindings
    Inherits CtrlBindDispose

#Region "Combo List Boxes"

    ''' <summary>
    ''' Each item's value is the accountmaster trnasid and its text is the upper-cased "NAME [FLAT
    ''' CITY]", so the checked ids, not the names, make up the editor's value. Condition is extra
    ''' SQL that is joined to the type filter with "and", except in the ALL and BILL_BOOKS cases.
    ''' </summary>
    Public Sub SetAccountCheckedCmbList(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection, ByVal pACCOUNTTYPES As Enumerations.ACCOUNTTYPES, Optional Condition As String = "")
        Dim dataTable As New DataTable

        Dim query As String = ""
        Dim sqlstatement As String = ""
        Try
            ' The comma separator sets how the checked ids are joined in the editor's value text,
            ' for example "12,40".
            pCheckedCmb.Properties.SeparatorChar = ","c
            ' BeginUpdate is paired with the EndUpdate in Finally, so the item batch is closed
            ' even when the query fails.
            pCheckedCmb.Properties.Items.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            Select Case pACCOUNTTYPES
                ' No WHERE is written for ALL, so Condition is appended exactly as given and must
                ' bring its own WHERE keyword.
                Case Enumerations.ACCOUNTTYPES.ALL
                    sqlstatement = sqlstatement & IIf(Condition.Trim.Length > 0, " " & Condition & " ", "")
                Case Enumerations.ACCOUNTTYPES.BROKER
                    sqlstatement = " WHERE (AC_TR_TYPE='BRKR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.CREDITORS
                    sqlstatement = " WHERE (AC_TR_TYPE='PURC') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.DEBTORS
                    sqlstatement = " WHERE (AC_TR_TYPE='SALE') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                ' Salesmen and debtors both filter on 'SALE', so the two types give the same list.
                Case Enumerations.ACCOUNTTYPES.SALESMEN
                    sqlstatement = " WHERE (AC_TR_TYPE='SALE') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.CASH
                    sqlstatement = " WHERE (AC_TR_TYPE='CASH') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.BANK
                    sqlstatement = " WHERE (AC_TR_TYPE='BANK') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.CASHBANK
                    sqlstatement = " WHERE ((AC_TR_TYPE='CASH') or (AC_TR_TYPE='BANK')) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.LOANSADVANCES
                    sqlstatement = " WHERE (AC_TR_TYPE='LADV') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.TDS
                    sqlstatement = " WHERE (AC_TR_TYPE='TDSA') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.TCS
                    sqlstatement = " WHERE (AC_TR_TYPE='TCSA') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.VAT
                    sqlstatement = " WHERE (AC_TR_TYPE='VATA') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.OTHERS
                    sqlstatement = " WHERE (AC_TR_TYPE='OTHR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.JOBBER
                    sqlstatement = " WHERE (AC_TR_TYPE='JOBR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.TRADINGGROUPS
                    sqlstatement = " WHERE (AcType=1) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.TRADING_PLGROUPS
                    sqlstatement = " WHERE (AcType=1 or AcType=2) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.PLGROUPS
                    sqlstatement = " WHERE (AcType=2) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.BALANCESHEETGROUPS
                    sqlstatement = " WHERE (AcType=3) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.DOCTORS
                    sqlstatement = " WHERE (AC_TR_TYPE='DOCT') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Enumerations.ACCOUNTTYPES.DIAGNOSIS
                    sqlstatement = " WHERE (AC_TR_TYPE='DIGN') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                ' Only accounts referenced from billmaster through mnuactransid are listed, once
                ' each because of the GROUP BY. Condition is ignored here, and setting query skips
                ' the default query below.
                Case Enumerations.ACCOUNTTYPES.BILL_BOOKS
                    query = "select accountmaster.trnasid as id,concat(accountmaster.acname,' [',accountmaster.acflatno,' ',accountmaster.cityname,']') as account from billmaster inner join accountmaster on (billmaster.mnuactransid=accountmaster.trnasid) group by accountmaster.trnasid order by accountmaster.acname;"
            End Select

            ' Any account type without a case above leaves sqlstatement empty, so every
            ' accountmaster row is listed.
            If query.Trim.Length = 0 Then
                query = "select trnasid as id, concat(acname,' [',acflatno,' ',cityname,']') as account from accountmaster " & IIf(sqlstatement.Trim.Length = 0, "", sqlstatement) & " order by AcName;"
            End If

            Using da As New MySqlDataAdapter(query, pCONN)
                da.Fill(dataTable)
            End Using

            For Each dr As DataRow In dataTable.Rows
                ' Items are added unchecked; the last argument leaves each one enabled.
                pCheckedCmb.Properties.Items.Add(dr("ID"), dr("ACCOUNT").ToString.ToUpper(), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAccountCheckedCmbList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
            dataTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Items hold only the text "NAME [CODE]" with no id, so a caller must read the account back
    ''' from that text. BALANCESHEET_TRADING is handled here but TCS and BILL_BOOKS are not, and an
    ''' unmatched type lists every account.
    ''' </summary>
    Public Sub SetAccountComboBox(ByVal comboboxedit As ComboBoxEdit, ByVal account_type As Enumerations.ACCOUNTTYPES, ByVal TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles, ByVal mysqlconn As MySqlConnection)

        Dim sqlQuery = ""
        Dim data As New DataTable
        Dim whereclause As String = ""
        Try
            Select Case account_type
                Case Enumerations.ACCOUNTTYPES.BROKER
                    whereclause = " where (ac_tr_type='brkr') "
                Case Enumerations.ACCOUNTTYPES.CREDITORS
                    whereclause = " where (ac_tr_type='purc') "
                Case Enumerations.ACCOUNTTYPES.DEBTORS
                    whereclause = " where (ac_tr_type='sale') "
                Case Enumerations.ACCOUNTTYPES.SALESMEN
                    whereclause = " where (ac_tr_type='sale') "
                Case Enumerations.ACCOUNTTYPES.CASH
                    whereclause = " where (ac_tr_type='cash') "
                Case Enumerations.ACCOUNTTYPES.BANK
                    whereclause = " where (ac_tr_type='bank') "
                Case Enumerations.ACCOUNTTYPES.CASHBANK
                    ' The two conditions need no outer brackets because nothing is appended after
                    ' this clause.
                    whereclause = " where (ac_tr_type='cash') or (ac_tr_type='bank') "
                Case Enumerations.ACCOUNTTYPES.LOANSADVANCES
                    whereclause = " where (ac_tr_type='ladv') "
                Case Enumerations.ACCOUNTTYPES.TDS
                    whereclause = " where (ac_tr_type='tdsa') "
                Case Enumerations.ACCOUNTTYPES.VAT
                    whereclause = " where (ac_tr_type='vata') "
                Case Enumerations.ACCOUNTTYPES.OTHERS
                    whereclause = " where (ac_tr_type='othr') "
                Case Enumerations.ACCOUNTTYPES.JOBBER
                    whereclause = " where (ac_tr_type='jobr') "
                Case Enumerations.ACCOUNTTYPES.TRADINGGROUPS
                    whereclause = " where (actype=1) "
                Case Enumerations.ACCOUNTTYPES.TRADING_PLGROUPS
                    whereclause = " where (actype=1 or actype=2) "
                Case Enumerations.ACCOUNTTYPES.PLGROUPS
                    whereclause = " where (actype=2) "
                Case Enumerations.ACCOUNTTYPES.BALANCESHEETGROUPS
                    whereclause = " where (actype=3) "
                Case Enumerations.ACCOUNTTYPES.DOCTORS
                    whereclause = " where (ac_tr_type='doct') "
                Case Enumerations.ACCOUNTTYPES.DIAGNOSIS
                    whereclause = " where (ac_tr_type='dign') "
                Case Enumerations.ACCOUNTTYPES.BALANCESHEET_TRADING
                    whereclause = " where (actype=1 or actype=3) "
            End Select

            ' Each where clause ends with a space, so "order by" stays a separate word when it is
            ' joined on.
            sqlQuery = "select concat(accountmaster.acname, ' [',accountmaster.accode, ']') as acname from accountmaster " & whereclause & "order by accountmaster.acname;"

            Using sqlDA As MySqlDataAdapter = New MySqlDataAdapter(sqlQuery, mysqlconn)
                sqlDA.Fill(data)
            End Using

            With comboboxedit
                .SelectedIndex = 0
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyle
                ' ImmediatePopup opens the list as soon as the user starts typing.
                .Properties.ImmediatePopup = True
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each DR As DataRow In data.Rows
                    .Properties.Items.Add(DR("acname"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetAccountComboBox]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(data) Then data.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The GROUP BY makes the list hold each distinct value of the column once. When value is
    ''' given, only rows equal to it are read, so the list has at most one item.
    ''' </summary>
    Public Sub SetSingleColumnUniqueValueComboList(ByVal comboboxedit As ComboBoxEdit, tablename As String, columnname As String, mysqlconn As MySqlConnection, Optional value As String = "")
        Dim dataTable As New DataTable
        Dim sql_Query = ""
        Try
            If value.Trim.Length > 0 Then
                ' Names are wrapped by QuoteName and the value goes through
                ' MySqlHelper.EscapeString before it is put in quotes.
                sql_Query = "select " & QuoteName(columnname) & " from " & QuoteName(tablename) & " where (" & QuoteName(columnname) & "='" & MySqlHelper.EscapeString(value) & "') group by " & QuoteName(columnname) & " order by " & QuoteName(columnname) & ";"
            Else
                sql_Query = "select " & QuoteName(columnname) & " from " & QuoteName(tablename) & " group by " & QuoteName(columnname) & " order by " & QuoteName(columnname) & ";"
            End If

            dataTable = _COMNFNC.GetData(sql_Query, mysqlconn, False)
            With comboboxedit
                .SelectedIndex = 0
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ImmediatePopup = True
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each DR As DataRow In dataTable.Rows
                    ' The row is read by the unquoted column name, which is the name the result
                    ' column carries.
                    .Properties.Items.Add(DR(columnname))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetSingleColumnUniqueValueComboList]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dataTable) Then dataTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps a name in backticks and doubles any backtick inside it, so "a`b" becomes "`a``b`" and
    ''' is read as one identifier.
    ''' </summary>
    Private Shared Function QuoteName(ByVal name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' Items are catalogue entries with the catlog TrnasID as value and the upper-cased CAT text as
    ''' label, sorted by CAT.
    ''' </summary>
    Public Sub SetCatalogueComboBox(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim dataTable As New DataTable

        Dim query As String = ""
        Dim sqlstatement As String = ""
        Try
            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.Items.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            query = "select TrnasID as ID, CAT from catlog order by CAT;"

            Using da As New MySqlDataAdapter(query, pCONN)
                da.Fill(dataTable)
            End Using

            For Each dr As DataRow In dataTable.Rows
                pCheckedCmb.Properties.Items.Add(dr("ID"), dr("CAT").ToString.ToUpper(), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetCatalogueComboBox]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Only menu types in the hundred-blocks 101-199 through 701-799 are listed. Their descriptions
    ''' become the items, and the full rows with account and reference ids stay in DTBLE_MENU in the
    ''' same order, so an item index also picks the matching DTBLE_MENU row.
    ''' </summary>
    Public Sub SetMenuComboList(ByVal pCmbEdit As ComboBoxEdit, parantMenu As String, ByVal pCONN As MySqlConnection)
        Dim sqlString As String = ""
        With pCmbEdit.Properties.Items
            Try
                ' Reset drops the rows and the columns of the previous call, so the table always
                ' takes the shape of this query.
                DTBLE_MENU.Reset()
                .BeginUpdate()
                .Clear()
                ' Accounts missing from the left joins come back as id 0 and a single-space name
                ' instead of NULL.
                sqlString = "select ifnull(account.trnasid,0) as ac_id,ifnull(account.acname,space(1)) as ac_name,ifnull(ref_ac.trnasid, 0) as ref_id, ifnull(ref_ac.acname, space(1)) as ref_name,menumaster.menutype as mnu_type,menumaster.menudesc as mnu_desc, menumaster.templateid as ept_id,menumaster.taka_wise as tkawise,menumaster.designwise as dsgwise, menumaster.shortentry as shrtentry,menumaster.parantmenu from menumaster left join accountmaster account on (menumaster.actrnasid = account.trnasid) left join accountmaster ref_ac on (menumaster.ref_account = ref_ac.trnasid) where ((menutype between 101 and 199) or (menutype between 201 and 299) or (menutype between 301 and 399) or (menutype between 401 and 499) or (menutype between 501 and 599) or (menutype between 601 and 699) or (menutype between 701 and 799)) " & IIf(parantMenu.Trim.Length > 0, " and (parantmenu in (@parantmenu))", "") & " order by menutype;"
                Using sqlDAdapter As MySqlDataAdapter = New MySqlDataAdapter(sqlString, pCONN)
                    If parantMenu.Trim.Length > 0 Then
                        ' The whole parantMenu text is bound as one value, so the IN list compares
                        ' against that single string.
                        sqlDAdapter.SelectCommand.Parameters.AddWithValue("@parantmenu", parantMenu)
                    End If
                    sqlDAdapter.Fill(DTBLE_MENU)
                End Using
                For Each DR As DataRow In DTBLE_MENU.Rows
                    .Add(DR("MNU_DESC"))
                Next
                ' The first menu is selected when any exist, and -1 clears the selection on an
                ' empty result.
                If DTBLE_MENU.Rows.Count > 0 Then
                    pCmbEdit.SelectedIndex = 0
                Else
                    pCmbEdit.SelectedIndex = -1
                End If
                pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
                pCmbEdit.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
                pCmbEdit.Properties.DropDownRows = 15
                pCmbEdit.EnterMoveNextControl = True
            Catch ex As Exception
                MessageBox.Show("[SetMenuComboList 01]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Lists every menu as the upper-cased "PARENT - DESCRIPTION", sorted by menu type. The
    ''' selection and editor style are left as the caller set them.
    ''' </summary>
    Public Sub SetMenuComboList(ByVal pCmbEdit As ComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim sqlString As String = ""
        Dim dataTable As New DataTable
        With pCmbEdit
            Try
                sqlString = "select upper(concat(ParantMenu,' - ',MenuDesc)) as MenuDesc from menumaster order by MenuType;"
                dataTable = _COMNFNC.GetData(sqlString, pCONN, False)

                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each DR As DataRow In dataTable.Rows
                    .Properties.Items.Add(DR("MenuDesc"))
                Next
                .Properties.EndUpdate()

            Catch ex As Exception
                MessageBox.Show("[SetMenuComboList 02]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                If Not IsNothing(dataTable) Then dataTable.Dispose()
            End Try
        End With
    End Sub

#End Region

End Class
