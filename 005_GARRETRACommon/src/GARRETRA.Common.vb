' Fills DevExpress lookup and checked-combo editors with account lists read from MySQL, and
' applies a common set of editor options to them. Lists by account type go through the ACCOUNTLIST
' stored procedure, which receives a SQL fragment chosen from the enum value. The bill, ledger and
' receipt/payment lists instead run inline SELECTs that join a transaction table to accountmaster
' and collapse each referenced account to one row. Every result is bound with an id column as the
' value and a name column as the text. InitializeControls clears lookup data sources, so calling
' it after one of the Set methods discards that binding. Each method reports its own failure in a
' message box and returns normally, so the caller receives no exception.
Option Strict On
Imports sysmanage
Imports System.Windows.Forms.Control
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports MySQLDataAccess.DataAccess
''' <summary>
''' Each method builds its own DataTable from its own arguments, so one instance can fill several
''' editors on different forms; only _SearchMode carries a setting from one call to the next.
''' </summary>
Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Search mode given to every lookup bound by SetAccountLookUp; nothing in this class assigns
    ''' it after initialization, so those lookups filter their list as the user types.
    ''' </summary>
    Dim _SearchMode As DevExpress.XtraEditors.Controls.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
    Dim DTBLE_MENU As New DataTable()


    Dim _COMNFNC As New comfunc()

    Sub New()

    End Sub

    ''' <summary>
    ''' Walks only the form's direct child controls, so a LookUpEdit placed inside a panel, group
    ''' box or tab page is not reached and keeps its designer settings. Each lookup that is found
    ''' loses its data source and gets upper-case input, header-click search and an immediate popup.
    ''' </summary>
    Sub InitializeControls(ByVal parantform As System.Windows.Forms.Form)
        Try

            For Each ctrl As System.Windows.Forms.Control In parantform.Controls
                If TypeOf ctrl Is DevExpress.XtraEditors.LookUpEdit = True Then
                    Dim lkp As DevExpress.XtraEditors.LookUpEdit = TryCast(ctrl, DevExpress.XtraEditors.LookUpEdit)
                    If lkp IsNot Nothing Then
                        With lkp.Properties
                            ' Drops any designer-time binding, so the lookup stays empty until one
                            ' of the Set methods binds data to it.
                            .DataSource = Nothing
                            .TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                            .BestFitMode = BestFitMode.BestFitResizePopup
                            ' Typed text is forced to upper case; SetAccountLookUp turns off
                            ' case-sensitive search, so upper-cased input still matches mixed-case
                            ' names.
                            .CharacterCasing = CharacterCasing.Upper
                            .HeaderClickMode = HeaderClickMode.AutoSearch
                            .ShowHeader = True
                            .ShowFooter = True
                            .ShowLines = True
                            .ShowPopupShadow = True
                            .NullValuePromptShowForEmptyValue = True
                            .ImmediatePopup = True
                        End With
                    End If
                End If
            Next
        Catch ex As Exception
            ' Reported and swallowed; lookups handled before the failure keep their new settings.
            MessageBox.Show("[SetInitializeControls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds an account lookup to the ACCOUNTLIST procedure, narrowed by account type. The popup
    ''' columns are rebuilt from whatever the procedure returns, and the result must contain ACCOUNT
    ''' and ID columns for the display and value bindings.
    ''' </summary>
    Public Sub SetAccountLookUp(ByVal pLookup As DevExpress.XtraEditors.LookUpEdit, ByVal pACCOUNTTYPES As Enumerations.ACCOUNTTYPES, ByVal pCOMPANYID As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim pPROC As String = "ACCOUNTLIST"
        Dim DTBLEACCOUNT As New DataTable()
        Dim pWHERE As String = ""
        Try
            ' Each type maps to one filter on the MAINAC alias, either a transaction-type code or
            ' an AcType number, and ALL gives a single space. A value with no case here leaves
            ' pWHERE as an empty string. Example: BANK sends " and (MAINAC.AC_TR_TYPE='BANK') " as
            ' the parameter.
            Select Case pACCOUNTTYPES

                Case Enumerations.ACCOUNTTYPES.ALL
                    pWHERE += " "
                Case Enumerations.ACCOUNTTYPES.BROKER
                    pWHERE += " and (MAINAC.AC_TR_TYPE='BRKR') "
                Case Enumerations.ACCOUNTTYPES.CREDITORS
                    pWHERE += "and (MAINAC.AC_TR_TYPE='PURC') "
                Case Enumerations.ACCOUNTTYPES.DEBTORS
                    pWHERE += "and (MAINAC.AC_TR_TYPE='SALE') "
                Case Enumerations.ACCOUNTTYPES.CASH
                    pWHERE += " and (MAINAC.AC_TR_TYPE='CASH') "
                Case Enumerations.ACCOUNTTYPES.BANK
                    pWHERE += " and (MAINAC.AC_TR_TYPE='BANK') "
                Case Enumerations.ACCOUNTTYPES.LOANSADVANCES
                    pWHERE += "and (MAINAC.AC_TR_TYPE='LADV') "
                Case Enumerations.ACCOUNTTYPES.TDS
                    pWHERE += "and (MAINAC.AC_TR_TYPE='TDSA') "
                Case Enumerations.ACCOUNTTYPES.VAT
                    pWHERE += "and (MAINAC.AC_TR_TYPE='VATA') "
                Case Enumerations.ACCOUNTTYPES.OTHERS
                    pWHERE += "and (MAINAC.AC_TR_TYPE='OTHR') "
                Case Enumerations.ACCOUNTTYPES.TRADINGGROUPS
                    pWHERE += "and (MAINAC.AcType=1) "
                Case Enumerations.ACCOUNTTYPES.PLGROUPS
                    pWHERE += "and (MAINAC.AcType=2) "
                Case Enumerations.ACCOUNTTYPES.BALANCESHEETGROUPS
                    pWHERE += "and (MAINAC.AcType=3) "
            End Select
            ' The fragment is sent as the value of the procedure's pWHERE parameter rather than
            ' joined into the command text here. The command timeout reuses the connection
            ' timeout, both measured in seconds.
            Using cmd As New MySqlDataAdapter(pPROC, pCONN)
                cmd.SelectCommand.CommandType = CommandType.StoredProcedure
                cmd.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                cmd.SelectCommand.Parameters.AddWithValue("pWHERE", pWHERE)
                cmd.Fill(DTBLEACCOUNT)
            End Using
            ' Clearing first stops columns from an earlier call from piling up; each DataColumn
            ' then becomes one lookup column captioned with its raw name.
            pLookup.Properties.Columns.Clear()
            For Each col As DataColumn In DTBLEACCOUNT.Columns
                Dim lkpCol As New LookUpColumnInfo(col.ColumnName)
                lkpCol.Caption = col.ColumnName
                Select Case (col.ColumnName.ToUpper())
                    ' These columns stay in the data source but are hidden from the popup. ID is
                    ' still the ValueMember, and AC_CODE_ADD1_CITY is the text column used by the
                    ' ACCOUNTTYPES overload of SetAccountCheckedComboList.
                    Case "ID", "PERC", "INT_DEP_PERC", "LEVELS", "PACKRATE", "SMS", "AC_CODE_ADD1_CITY"
                        lkpCol.Visible = False
                    Case Else
                        lkpCol.Visible = True
                End Select
                pLookup.Properties.Columns.Add(lkpCol)
            Next
            With pLookup
                ' Setting the data source to Nothing first drops the earlier table binding, so the
                ' editor rebinds to the new table.
                .Properties.DataSource = Nothing
                .Properties.DataSource = DTBLEACCOUNT
                .Properties.DisplayMember = "ACCOUNT"
                ' The lookup's EditValue becomes the selected row's ID, while the text shown is
                ' that row's ACCOUNT value.
                .Properties.ValueMember = "ID"
                .Properties.BestFitMode = BestFitMode.BestFitResizePopup
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.HotTrackItems = True
                .Properties.ImmediatePopup = True
                .Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                .Properties.SearchMode = _SearchMode
                .Properties.CaseSensitiveSearch = False
                .Properties.HeaderClickMode = DevExpress.XtraEditors.Controls.HeaderClickMode.AutoSearch
                .Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
                ' The index counts the lookup columns added above in result order, hidden ones
                ' included, so auto search runs on whichever column ACCOUNTLIST returns third.
                .Properties.AutoSearchColumnIndex = 2
                .Properties.DropDownRows = 15
                .Properties.UseCtrlScroll = True
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            ' Any failure, a database error included, ends here; the lookup keeps whatever columns
            ' and binding were set before the failing step.
            MessageBox.Show("[SetAccountLookUp]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the distinct accounts that billmaster refers to in the role chosen by AccountHead, or
    ''' every account for ALL. Each role query left-joins billmaster to a master table and groups by
    ''' the master id, so an account used on many bills appears once. An AccountHead with no case
    ''' here leaves the query text empty.
    ''' </summary>
    Public Sub SetBillMasterAccountCheckedComboList(ByVal CheckedComboEdit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal AccountHead As Enumerations.ACCOUNTHEAD, ByVal MySqlConn As MySql.Data.MySqlClient.MySqlConnection)
        Dim DTBLEACCING As New DataTable
        Dim pWHERE As String = ""
        Try
            Select Case AccountHead
                Case Enumerations.ACCOUNTHEAD.BOOKS
                    ' The label is the name, two spaces, the code in brackets, two spaces, the
                    ' flat number, one space and the city. CONCAT yields NULL if any part is NULL,
                    ' and ifnull then turns the whole label into a single space. Bills with no
                    ' matching account group under a NULL id, which ifnull reports as 0. Example:
                    ' bills pointing at accounts 5, 5 and 9, plus one bill with no match, give the
                    ' rows 5, 9 and 0.
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.mnuactransid) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.PARTIES
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.PARTYGROUPS
                    ' Joins twice: first to the party account, then to that account's group
                    ' through acgrpid. The where condition drops parties that are their own group.
                    ' Because a comparison with NULL is not true, it also drops rows where either
                    ' join found nothing, so no 0 row appears in this list.
                    pWHERE = "select ifnull(pgrp.trnasid,0) as id,ifnull(concat(pgrp.acname, space(2),'[',pgrp.accode,']',space(2),pgrp.acflatno,space(1),pgrp.cityname),space(1)) as account_name from billmaster left Join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) left Join accountmaster pgrp  on (pgrp.trnasid=accountmaster.acgrpid) where (pgrp.trnasid<>accountmaster.trnasid) group by pgrp.trnasid order by pgrp.acname;"
                Case Enumerations.ACCOUNTHEAD.BROKER
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.brokercode) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.DELIVERY_TO
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.delivery) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.TRANSPORTER
                    ' Transporters come from transportermaster instead of accountmaster, and their
                    ' label is only the transporter name.
                    pWHERE = "select ifnull(transportermaster.trnasid,0) as id,ifnull(transportermaster.trnsname,space(1)) as account_name from billmaster left join transportermaster on (transportermaster.trnasid=billmaster.tranportrcode) group by transportermaster.trnasid order by transportermaster.trnsname;"
                Case Enumerations.ACCOUNTHEAD.TRANSACTED_BOOKS
                    ' Combines book accounts used in billmaster with those used in recdtrn, tags
                    ' each with its table's menu type, and sorts by menu type, then name. UNION
                    ' ALL keeps both halves, so a book used in both tables can appear twice with
                    ' the same id. Labels here hold only the account name.
                    pWHERE = "select * from (select ifnull(accountmaster.trnasid, 0) as id,ifnull(accountmaster.acname, space(1)) as account_name,billmaster.menutype from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.mnuactransid) group by id union all select ifnull(accountmaster.trnasid, 0) as id,ifnull(accountmaster.acname, space(1)) as account_name,recdtrn.mnutype as menutype from recdtrn left join accountmaster on (accountmaster.trnasid=recdtrn.mnuactransid) group by id ) book_tble order by menutype,account_name;"
                Case Enumerations.ACCOUNTHEAD.ALL
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from accountmaster group by accountmaster.trnasid order by accountmaster.acname;"
            End Select
            Using cmd As New MySqlDataAdapter(pWHERE, MySqlConn)
                cmd.SelectCommand.CommandTimeout = MySqlConn.ConnectionTimeout
                cmd.Fill(DTBLEACCING)
            End Using
            With CheckedComboEdit
                ' BeginUpdate and EndUpdate batch the property changes, so the editor refreshes
                ' once after all of them are set.
                .Properties.BeginUpdate()
                .Properties.DataSource = DTBLEACCING
                ' The checked values are taken from the id column, and the editor's text lists the
                ' matching account_name values.
                .Properties.DisplayMember = "account_name"
                .Properties.ValueMember = "id"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = TextEditStyles.HideTextEditor
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            ' Reported and swallowed; if Fill failed, the editor keeps its previous data source.
            MessageBox.Show("[SetBillMasterAccountCheckedComboList]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(DTBLEACCING) = False Then
                DTBLEACCING.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ledger version. Only garretra rows with rectype 1 count. Books come from actrnasid and parties
    ''' from refactrnasid.
    ''' </summary>
    Public Sub SetLedgerAccountCheckedComboList(ByVal CheckedComboEdit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal AccountHead As Enumerations.ACCOUNTHEAD, ByVal MySqlConn As MySql.Data.MySqlClient.MySqlConnection)
        Dim DTBLEACCING As New DataTable
        Dim pWHERE As String = ""
        Try
            ' Only BOOKS, PARTIES and ALL have a query here; any other AccountHead leaves the
            ' query text empty.
            Select Case AccountHead
                Case Enumerations.ACCOUNTHEAD.BOOKS
                    ' Grouping by the account id gives one row per book, so a book with many
                    ' ledger entries appears once. Entries whose account is missing from
                    ' accountmaster collapse into one row with id 0.
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from garretra left join accountmaster on (accountmaster.trnasid=garretra.actrnasid) where (garretra.rectype=1) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.PARTIES
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from garretra left join accountmaster on (accountmaster.trnasid=garretra.refactrnasid) where (garretra.rectype=1) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.ALL
                    ' ALL ignores garretra and lists every account in accountmaster, with the same
                    ' label format as the other queries.
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from accountmaster group by accountmaster.trnasid order by accountmaster.acname;"
            End Select
            Using cmd As New MySqlDataAdapter(pWHERE, MySqlConn)
                cmd.SelectCommand.CommandTimeout = MySqlConn.ConnectionTimeout
                cmd.Fill(DTBLEACCING)
            End Using
            With CheckedComboEdit
                .Properties.BeginUpdate()
                .Properties.DataSource = DTBLEACCING
                .Properties.DisplayMember = "account_name"
                .Properties.ValueMember = "id"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = TextEditStyles.HideTextEditor
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetLedgerAccountCheckedComboList]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(DTBLEACCING) = False Then
                DTBLEACCING.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern for receipts and payments. Books and parties come from recdtrn,
    ''' brokers from recdtrn_trans and ALL from accountmaster, and any other AccountHead leaves the
    ''' query text empty.
    ''' </summary>
    Public Sub SetRecPayAccountCheckedComboList(ByVal CheckedComboEdit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal AccountHead As Enumerations.ACCOUNTHEAD, ByVal MySqlConn As MySql.Data.MySqlClient.MySqlConnection)
        Dim DTBLEACCING As New DataTable
        Dim pWHERE As String = ""
        Try
            Select Case AccountHead
                Case Enumerations.ACCOUNTHEAD.BOOKS
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from recdtrn left join accountmaster on (accountmaster.trnasid=recdtrn.mnuactransid) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.PARTIES
                    ' Parties are joined through recdtrn.actransid, while books use mnuactransid
                    ' from the same table; both give one row per account, and unmatched rows give
                    ' id 0.
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from recdtrn left join accountmaster on (accountmaster.trnasid=recdtrn.actransid) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.BROKER
                    ' Brokers are read through the bcd column of recdtrn_trans, not from recdtrn
                    ' itself.
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from recdtrn_trans left join accountmaster on (accountmaster.trnasid=recdtrn_trans.bcd) group by accountmaster.trnasid order by accountmaster.acname;"
                Case Enumerations.ACCOUNTHEAD.ALL
                    pWHERE = "select ifnull(accountmaster.trnasid,0) as id,ifnull(concat(accountmaster.acname, space(2),'[',accountmaster.accode,']',space(2),accountmaster.acflatno,space(1),accountmaster.cityname),space(1)) as account_name from accountmaster group by accountmaster.trnasid order by accountmaster.acname;"
            End Select
            Using cmd As New MySqlDataAdapter(pWHERE, MySqlConn)
                cmd.SelectCommand.CommandTimeout = MySqlConn.ConnectionTimeout
                cmd.Fill(DTBLEACCING)
            End Using
            With CheckedComboEdit
                .Properties.BeginUpdate()
                .Properties.DataSource = DTBLEACCING
                .Properties.DisplayMember = "account_name"
                .Properties.ValueMember = "id"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = TextEditStyles.HideTextEditor
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetRecPayAccountCheckedComboList]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(DTBLEACCING) = False Then
                DTBLEACCING.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Generic overload: runs Qry exactly as given and binds the named columns, so the caller owns
    ''' the SQL and must return columns matching DisplayMember and ValueMember. Unlike the other
    ''' list methods, it leaves DropDownRows unchanged and does not wrap its changes in BeginUpdate.
    ''' </summary>
    Public Sub SetAccountCheckedComboList(ByVal pChkedCmbLst As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal DisplayMember As String, ByVal ValueMember As String, ByVal Qry As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)
        Dim DTBLEACCING As New DataTable
        Try

            ' Items added directly during an earlier use are removed before the new data source is
            ' attached.
            pChkedCmbLst.Properties.Items.Clear()
            Using cmd As New MySqlDataAdapter(Qry, pCONN)
                cmd.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                cmd.Fill(DTBLEACCING)
            End Using
            pChkedCmbLst.Properties.DataSource = DTBLEACCING
            pChkedCmbLst.Properties.DisplayMember = DisplayMember
            pChkedCmbLst.Properties.ValueMember = ValueMember
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.EnterMoveNextControl = True
        Catch ex As Exception
            ' Reported and swallowed; if the query fails, the items are already cleared and no new
            ' data source is set.
            MessageBox.Show("[SetAccountCheckedComboList - 2]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Checked-combo counterpart of SetAccountLookUp. It uses the same ACCOUNTLIST procedure and
    ''' type filters, written against the lower-case mainac alias, but takes AC_CODE_ADD1_CITY as
    ''' the display text instead of ACCOUNT. The result must therefore contain that column and ID.
    ''' </summary>
    Public Sub SetAccountCheckedComboList(ByVal pChkedCmbLst As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pACCOUNTTYPES As Enumerations.ACCOUNTTYPES, ByVal pCOMPANYID As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal MultiSelect As Boolean = True)
        Dim pPROC As String = "ACCOUNTLIST"
        Dim DTBLEACCOUNT As New DataTable
        Dim pWHERE As String = ""
        Try
            Select Case pACCOUNTTYPES
                Case Enumerations.ACCOUNTTYPES.ALL
                    ' Turns a Nothing into an empty string; pWHERE already holds "", so ALL sends
                    ' an empty filter here, while SetAccountLookUp sends a single space.
                    pWHERE = If(pWHERE, "")
                Case Enumerations.ACCOUNTTYPES.BROKER
                    pWHERE += "And (mainac.ac_tr_type='BRKR') "
                Case Enumerations.ACCOUNTTYPES.CREDITORS
                    pWHERE += "and (mainac.ac_tr_type='PURC') "
                Case Enumerations.ACCOUNTTYPES.DEBTORS
                    pWHERE += "and (mainac.ac_tr_type='SALE') "
                Case Enumerations.ACCOUNTTYPES.CASH
                    pWHERE += "and (mainac.ac_tr_type='CASH') "
                Case Enumerations.ACCOUNTTYPES.BANK
                    pWHERE += "and (mainac.ac_tr_type='BANK') "
                Case Enumerations.ACCOUNTTYPES.LOANSADVANCES
                    pWHERE += "and (mainac.ac_tr_type='LADV') "
                Case Enumerations.ACCOUNTTYPES.TDS
                    pWHERE += "and (mainac.ac_tr_type='TDSA') "
                Case Enumerations.ACCOUNTTYPES.VAT
                    pWHERE += "and (mainac.ac_tr_type='VATA') "
                Case Enumerations.ACCOUNTTYPES.OTHERS
                    pWHERE += "and (mainac.ac_tr_type='OTHR') "
                Case Enumerations.ACCOUNTTYPES.TRADINGGROUPS
                    pWHERE += "and (mainac.actype=1) "
                Case Enumerations.ACCOUNTTYPES.PLGROUPS
                    pWHERE += "and (mainac.actype=2) "
                Case Enumerations.ACCOUNTTYPES.BALANCESHEETGROUPS
                    pWHERE += "and (mainac.actype=3) "
            End Select
            ' As in SetAccountLookUp, the fragment is passed as the pWHERE parameter, and the
            ' connection timeout doubles as the command timeout.
            Using cmd As New MySqlDataAdapter(pPROC, pCONN)
                cmd.SelectCommand.CommandType = CommandType.StoredProcedure
                cmd.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                cmd.SelectCommand.Parameters.AddWithValue("pWHERE", pWHERE)
                cmd.Fill(DTBLEACCOUNT)
            End Using
            pChkedCmbLst.Properties.DataSource = DTBLEACCOUNT
            ' The display column here is the one SetAccountLookUp hides from its popup; ID
            ' supplies the checked values.
            pChkedCmbLst.Properties.DisplayMember = "AC_CODE_ADD1_CITY"
            pChkedCmbLst.Properties.ValueMember = "ID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.DropDownRows = 25
            pChkedCmbLst.EnterMoveNextControl = True
        Catch ex As Exception
            ' Reported and swallowed; a failed fill leaves the editor bound to its previous data
            ' source.
            MessageBox.Show("[SetAccountCheckedComboList - 3]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
