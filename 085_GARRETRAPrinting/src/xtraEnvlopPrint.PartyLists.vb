' Fills the envelope-printing form's party address fields and party pick-lists from MySQL tables.
' LoadAcData fills the address boxes for the one account chosen in CKD_CMB_PARTY.
' LoadVoucherParties and LoadCityParties both refill CHK_CMB_PARTY_v2v, the first with parties
' that have bills in a date range and the second with accounts filtered by city or account group.
' RB_GRP decides which set of filter controls is enabled, and leaving or changing those filters
' triggers the matching reload. ToSqlInList turns a comma-separated combo value into the body of a
' SQL IN list, and an empty result tells callers to add no filter.
#Region " OPTIONS "

Option Explicit On
Option Infer Off

#End Region
#Region " IMPORTS "

Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports GARRETRA.Agency.Lister
Imports GARRETRA.Common.ProjectData
Imports GARRETRA.Common.ProjectConstants
Imports GARRETRA.Common.CoreUtilities
Imports GARRETRA.Common.SharedFunctions

#End Region
Partial Public Class xtraEnvlopPrint
    Inherits DevExpress.XtraEditors.XtraForm

#Region "FETCHING DATA"

    Private Sub LoadAcData()
        Dim strSQL As String = ""
        Dim DT_Accounts As New DataTable
        Using DT_Accounts
            Try
                ' The boxes are cleared first, so an account with no matching row leaves them
                ' blank instead of showing the previous party's address.
                TXT_ADD1.Text = "" : TXT_ADD2.Text = "" : TXT_ADD3.Text = "" : TXT_CITY.Text = "" : TXT_PIN.Text = "" : TXT_STATE.Text = ""
                ' The account ID goes through CLng, so only a number can reach the SQL text; a
                ' value that cannot be converted raises an exception and ends in the warning
                ' below. The LEFT JOIN keeps accounts that have no state, and IFNULL turns a
                ' missing state name into a single space.
                strSQL = "SELECT accountmaster.AcName AS PARTY,accountmaster.AcFlatNo AS ADD1,accountmaster.AcStreetRd AS ADD2,accountmaster.AcOthers AS ADD3," &
                "accountmaster.AcPIN as PIN,accountmaster.CityName as CITY,TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) as CITY_WTH_PIN," &
                "TRIM(CONCAT(accountmaster.AcFlatNo,' ',accountmaster.AcStreetRd,' ',accountmaster.AcOthers,' ',accountmaster.CityName,' ',UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                "accountmaster.mobile AS MOBILE,accountmaster.`AcPhone` AS PHONE,accountmaster.`AcPerson` AS PERSON,accountmaster.`AcPAN` AS PAN,accountmaster.`AcTAN` AS TAN," &
                "accountmaster.courier AS COURIER,UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE FROM accountmaster " &
                "LEFT JOIN statemaster ON (accountmaster.AcState=statemaster.TrnasID) where (accountmaster.TrnasID=" & CLng(CKD_CMB_PARTY.EditValue) & ");"
                DT_Accounts = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
                ' Only the first row is read. The filter is on the account's own ID, so at most
                ' one row is expected.
                If DT_Accounts.Rows.Count > 0 Then
                    TXT_ADD1.Text = DT_Accounts.Rows(0).Item("ADD1").ToString
                    TXT_ADD2.Text = DT_Accounts.Rows(0).Item("ADD2").ToString
                    TXT_ADD3.Text = DT_Accounts.Rows(0).Item("ADD3").ToString
                    TXT_CITY.Text = DT_Accounts.Rows(0).Item("CITY").ToString
                    TXT_PIN.Text = DT_Accounts.Rows(0).Item("PIN").ToString
                    TXT_STATE.Text = DT_Accounts.Rows(0).Item("STATE").ToString
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[LoadAcData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Lists each party that has at least one bill in the entered date range, optionally only for
    ''' the chosen menu types.
    ''' </summary>
    Private Sub LoadVoucherParties()
        Dim strFtchSQL As String = ""
        Try
            ' CHK_ENTRYDT chooses between filtering on CreatedOn and on BillDate. Both masked
            ' dates are read with Date.Parse, so incomplete text throws and is reported by the
            ' Catch block. GROUP BY on the account ID collapses several bills into one row per
            ' party.
            strFtchSQL = "SELECT accountmaster.TrnasID as ID, accountmaster.AcName AS PARTY,accountmaster.AcFlatNo AS ADD1,accountmaster.AcStreetRd AS ADD2,accountmaster.AcOthers AS ADD3," &
                "accountmaster.AcPIN as PIN,accountmaster.CityName as CITY,TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) as CITY_WTH_PIN," &
                "TRIM(CONCAT(accountmaster.AcFlatNo,' ',accountmaster.AcStreetRd,' ',accountmaster.AcOthers,' ',accountmaster.CityName,' ',UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                "accountmaster.mobile AS MOBILE,accountmaster.`AcPhone` AS PHONE,accountmaster.`AcPerson` AS PERSON,accountmaster.`AcPAN` AS PAN,accountmaster.`AcTAN` AS TAN," &
                "accountmaster.courier AS COURIER,UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE " &
                "FROM billmaster " &
                " LEFT JOIN accountmaster ON (accountmaster.TrnasID=billmaster.AcTrnasID) " &
                "LEFT JOIN statemaster ON (accountmaster.AcState=statemaster.TrnasID) " &
                "" & IIf(CHK_ENTRYDT.Checked = True, " where (billmaster.CreatedOn between '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskToDt.Text).ToString("yyyy/MM/dd") & "') ", " where (billmaster.BillDate between '" & Date.Parse(mskfrmDt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mskToDt.Text).ToString("yyyy/MM/dd") & "') ") & IIf(ToSqlInList(CKD_CMB_MENU.EditValue).Length = 0, "", " AND (billmaster.MenuType in (" & ToSqlInList(CKD_CMB_MENU.EditValue) & ")) ") &
                "group by accountmaster.TrnasID order by accountmaster.AcName;"
            ' The combo shows the PARTY column and stores the ID column as each item's value.
            _COMN_CTRLS.SetAccountCheckedComboList(CHK_CMB_PARTY_v2v, "PARTY", "ID", strFtchSQL, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadVoucherParties]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub LoadCityParties()
        Dim strFtchSQL As String = ""
        ' Starting from the always-true 1=1 lets each optional filter below be added with a plain
        ' AND, whether or not an earlier one was added.
        Dim StrCondparty As String = " where (1=1) "
        Try
            ' Whether the filter is used depends on the combo's trimmed text, not on its value, so
            ' text made only of spaces turns the city filter off.
            StrCondparty = StrCondparty & IIf(CMB_CITY.Text.Trim.Length = 0, "", " AND (citymaster.`TrnasID` in (" & ToSqlInList(CMB_CITY.EditValue) & ")) ")
            StrCondparty = StrCondparty & IIf(CMB_AC_GRP.Text.Trim.Length = 0, "", " AND (accountmaster.`AcTypeGrpID` in (" & ToSqlInList(CMB_AC_GRP.EditValue) & ")) ")
            ' The displayed PARTY is the name plus flat number and city in brackets, for example
            ' "ABC [12 Pune]", so accounts with the same name can be told apart in the list.
            strFtchSQL = "SELECT accountmaster.TrnasID as ID, CONCAT(accountmaster.AcName, ' [',accountmaster.AcFlatNo,' ',accountmaster.CityName,']') AS PARTY,accountmaster.AcFlatNo AS ADD1,accountmaster.AcStreetRd AS ADD2,accountmaster.AcOthers AS ADD3," &
                "accountmaster.AcPIN as PIN,accountmaster.CityName as CITY,TRIM(CONCAT(accountmaster.CityName,'-',accountmaster.AcPIN)) as CITY_WTH_PIN," &
                "TRIM(CONCAT(accountmaster.AcFlatNo,' ',accountmaster.AcStreetRd,' ',accountmaster.AcOthers,' ',accountmaster.CityName,' ',UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)))) AS PARTY_ADD_JOINT," &
                "accountmaster.mobile AS MOBILE,accountmaster.`AcPhone` AS PHONE,accountmaster.`AcPerson` AS PERSON,accountmaster.`AcPAN` AS PAN,accountmaster.`AcTAN` AS TAN," &
                "accountmaster.courier AS COURIER,UPPER(CAST(IFNULL(statemaster.StName, SPACE(1)) AS CHAR)) as STATE " &
                "FROM accountmaster " &
                "left join citymaster on (citymaster.`TrnasID`=accountmaster.`CityCode`) " &
                "LEFT JOIN statemaster ON (accountmaster.AcState=statemaster.TrnasID) " &
                " " & StrCondparty & " " &
                "group by accountmaster.TrnasID order by accountmaster.AcName;"
            _COMN_CTRLS.SetAccountCheckedComboList(CHK_CMB_PARTY_v2v, "PARTY", "ID", strFtchSQL, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCityParties]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a comma-separated SQL IN list. For example, "12, 007 ,,'North'" becomes 12,7,'North'.
    ''' Nothing or an empty value gives an empty string.
    ''' </summary>
    Private Shared Function ToSqlInList(ByVal value As Object) As String
        Dim items As New System.Collections.Generic.List(Of String)
        For Each part As String In Convert.ToString(value).Split(","c)
            Dim item As String = part.Trim()
            If item.Length = 0 Then Continue For
            Dim number As Long
            ' Numeric items are re-emitted from the parsed Long, so leading zeros and spaces are
            ' dropped and no quotes are added.
            If Long.TryParse(item, number) Then
                items.Add(number.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Else
                ' One pair of surrounding single quotes is removed first, so that text which is
                ' already quoted is not quoted twice. The inner text is then escaped by
                ' MySqlHelper.EscapeString before it is wrapped in new quotes.
                If item.Length >= 2 AndAlso item.StartsWith("'") AndAlso item.EndsWith("'") Then item = item.Substring(1, item.Length - 2)
                items.Add("'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(item) & "'")
            End If
        Next
        Return String.Join(",", items)
    End Function

#End Region

#Region "CONTROL VALIDATION & OTHER EVENTS"

    Private Sub CKD_CMB_PARTY_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CKD_CMB_PARTY.Enter, CHK_CMB_PARTY_v2v.Enter
        ' Sends Alt+Down so that the drop-down opens as soon as either party combo gets focus.
        SendKeys.Send("%{DOWN}")
    End Sub
    Private Sub CKD_CMB_MENU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CKD_CMB_MENU.Leave
        ' The voucher party list is rebuilt when focus leaves the menu combo, not on each check,
        ' so it reloads once per edit.
        LoadVoucherParties()
    End Sub
    Private Sub mskfrmDt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskfrmDt.Enter, mskToDt.Enter
        ' Moves the caret to the start of the masked date box so that typing fills the mask from
        ' its first position.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub CMB_CITY_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_CITY.EditValueChanged, CMB_AC_GRP.EditValueChanged
        LoadCityParties()
    End Sub
    Private Sub RB_GRP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_GRP.SelectedIndexChanged
        ' Index 1 switches to master-based selection: city, company, state and group filters are
        ' enabled, and the voucher date and menu filters are disabled. Any other index does the
        ' opposite.
        CMB_CITY.Enabled = RB_GRP.SelectedIndex = 1
        CMB_COMPANY.Enabled = RB_GRP.SelectedIndex = 1
        CMB_STATE.Enabled = RB_GRP.SelectedIndex = 1
        CMB_AC_GRP.Enabled = RB_GRP.SelectedIndex = 1
        CHK_ENTRYDT.Enabled = Not RB_GRP.SelectedIndex = 1
        mskfrmDt.Enabled = Not RB_GRP.SelectedIndex = 1
        mskToDt.Enabled = Not RB_GRP.SelectedIndex = 1
        CKD_CMB_MENU.Enabled = Not RB_GRP.SelectedIndex = 1

        ' A single space has a trimmed length of zero, so LoadCityParties then skips the city
        ' filter. Disabled combos are reset so that a hidden selection cannot keep filtering the
        ' list.
        If CMB_CITY.Enabled = False Then CMB_CITY.Text = " "
        If CMB_COMPANY.Enabled = False Then CMB_COMPANY.SetEditValue(-1)
        If CMB_STATE.Enabled = False Then CMB_STATE.SetEditValue(-1)
        If CMB_AC_GRP.Enabled = False Then CMB_AC_GRP.SetEditValue(-1)

    End Sub

#End Region

End Class
