' Code-behind for the Item Register report form. The constructor opens a MySQL connection that the
' form keeps until CloseMe closes it. ShowMeNow sets the report identity, loads saved templates
' from the defaults database into the navigation bar, and only then fills the filter controls and
' shows the form. The filter controls (date range, account/broker/item selector, company, menu
' type, grouping and a condition field) are turned into WHERE, ORDER BY and HAVING fragments by
' the Get* functions. Each fragment starts with a space so the pieces can be joined to a base
' query.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' User id passed in through ShowMeNow and used to limit the company and menu lists in
    ''' InitializeCtrls.
    ''' </summary>
    Dim _USERID As Int32 = 0
    ''' <summary>
    ''' DTBLE_DATA, DTBLE_LEDGER and DTBLE_COMPANY are released in CloseMe.
    ''' </summary>
    Dim DTBLE_DATA As New DataTable
    Dim DTBLE_LEDGER As New DataTable
    Dim DTBLE_COMPANY As New DataTable

#Region "Get SQL String"
    Private Function GetWHERE() As String
        ' The date range is always present, so every later condition can be appended with " AND ".
        ' Both dates are rewritten as yyyy/MM/dd whatever format the text boxes show.
        Dim StrSQL As String = " WHERE (BILL.BillDate BETWEEN '" & Date.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') "

        Dim StrAccountSQL As String = ""
        Dim StrGroupAccountSQL As String = ""
        Dim StrCompanySQL As String = ""
        Dim StrMenuSQL As String = ""
        Dim STLayerSQL As String = ""

        Try

            ' Only one of these cases runs, so at most one of StrAccountSQL or StrGroupAccountSQL
            ' gets filled. The case labels must match those in cmb_account_SelectedIndexChanged.
            ' For example, "Account" with EditValue 15 yields " AND  (BILL.`AcTrnasID`=15) ".
            Select Case cmb_account.Text.ToUpper
                Case "ACCOUNT", "A/C WITH ADD"
                    ' Val turns an empty or zero selection into 0, so no filter is added.
                    ' txt_account_LostFocus resets invalid text to 0 for the same reason.
                    If Val(txt_account.EditValue) > 0 Then
                        StrAccountSQL = " (BILL.`AcTrnasID`=" & txt_account.EditValue & ") "
                    End If
                Case "PARTY GROUP"
                    If Val(txt_account.EditValue) > 0 Then
                        StrGroupAccountSQL = " (PARTY_GRP.`TrnasID`=" & txt_account.EditValue & ") "
                    End If
                Case "BROKER", "BROKER WITH ADD"
                    If Val(txt_account.EditValue) > 0 Then
                        StrAccountSQL = " (BILL.`BrokerCode`=" & txt_account.EditValue & ") "
                    End If
                Case "ITEM"
                    If Val(txt_account.EditValue) > 0 Then
                        StrAccountSQL = " (ITEM.`TrnasID`=" & txt_account.EditValue & ") "
                    End If
                Case "ITEM GROUP"
                    ' Item group filters by the group name text rather than an id. No wildcard is
                    ' added, so the LIKE behaves as an exact match unless the text itself contains
                    ' % or _.
                    If txt_account.Text.Trim.Length > 0 Then
                        StrAccountSQL = " (ITEM.GPNAME LIKE '" & MySqlHelper.EscapeString(txt_account.Text) & "') "
                    End If
            End Select


            'Company Wise
            If cmb_comp.Text.Trim.Length > 0 Then
                ' The checked-list EditValue is placed as-is inside IN (...), but the check that
                ' decides whether to add it uses the displayed text.
                StrCompanySQL = " (BILL.CoID in (" & cmb_comp.EditValue & ")) "
            End If

            If txt_menu.Text.Trim.Length > 0 Then
                StrMenuSQL = " (BILL.MenuType in (" & txt_menu.EditValue & ")) "
            End If

            If StrAccountSQL.Trim.Length > 0 Then
                StrSQL &= " AND " & StrAccountSQL
            End If

            If StrGroupAccountSQL.Trim.Length > 0 Then
                StrSQL &= " AND " & StrGroupAccountSQL
            End If


            If StrCompanySQL.Trim.Length > 0 Then
                StrSQL &= " AND " & StrCompanySQL
            End If

            If StrMenuSQL.Trim.Length > 0 Then
                StrSQL &= " AND " & StrMenuSQL
            End If

            If STLayerSQL.Trim.Length > 0 Then
                StrSQL &= " AND " & STLayerSQL
            End If

        Catch ex As Exception
            ' On failure a single space is returned, which drops every filter including the date
            ' range.
            StrSQL = " "

            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetWHERE", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return StrSQL
    End Function
    Private Function GetGROUPBY() As String
        Dim StrSQL As String = " "
        Dim STColName As String = ""

        Try


            If chk_colmnsumm.Checked = True Then

            End If

        Catch ex As Exception
            StrSQL = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetGROUPBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return StrSQL
    End Function
    Private Function GetColName(ByVal pCaption As String) As String
        Dim strColName As String = ""

        Try
            ' Report captions are mapped to database column names by the report settings object.
            ' An unmapped or failed caption gives "", which callers skip.
            strColName = _SETTINGS.GetColumnName(pCaption)

        Catch ex As Exception
            strColName = ""
            MessageBox.Show("[GetColName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return strColName
    End Function
    Private Function GetORDERBY() As String
        ' Rows are always ordered by bill date and voucher number first. The two grouping columns,
        ' when not "NONE", are appended after them. For example, gp1 mapped to X gives "order by
        ' BILL.`BillDate`,BILL.`VoucherNo` ,X".
        Dim strOrderby As String = " order by BILL.`BillDate`,BILL.`VoucherNo` "
        Dim STColName As String = ""

        Try


            If cmb_gp1.Text.ToUpper <> "NONE" Then
                STColName = GetColName(cmb_gp1.Text)
                If STColName.Trim.Length > 0 Then strOrderby &= "," & STColName

            End If

            If cmb_gp2.Text.ToUpper <> "NONE" Then
                STColName = GetColName(cmb_gp2.Text)
                If STColName.Trim.Length > 0 Then strOrderby &= "," & STColName

            End If

        Catch ex As Exception
            ' On error the whole ORDER BY, including the date/voucher part, is dropped.
            strOrderby = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetORDERBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return strOrderby
    End Function
    Private Function GetHAVING() As String
        Dim strHaving As String = " "

        Try

            ' The condition is only built when both the field and the operator exactly match an
            ' item in their combo lists. Text typed by hand that is not in the lists therefore
            ' produces just a single space.
            If cmb_con_fields.Text.Trim.Length > 0 AndAlso IsListedItem(cmb_con_fields) AndAlso IsListedItem(cmb_operator) Then
                ' The column's data type is classified by its first three letters, so "DOUBLE",
                ' "INTEGER" and "DECIMAL" all take the numeric branch.
                Select Case Mid(_SETTINGS.GetColumnDataType(cmb_con_fields.Text), 1, 3).ToUpper
                    Case "DOU", "INT", "DEC"
                        If cmb_operator.Text.ToUpper = "LIKE" Then
                            ' For numbers, LIKE becomes = and NOT LIKE becomes <>. Val parses with
                            ' '.' as the decimal separator and the invariant ToString keeps it, so
                            ' "12.5" stays 12.5 in the SQL, and non-numeric text becomes 0.
                            strHaving = " HAVING (" & cmb_con_fields.Text & "=" & Val(txt_condition.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ") "

                        ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                            strHaving = " HAVING (" & cmb_con_fields.Text & "<>" & Val(txt_condition.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ") "

                        Else
                            strHaving = " HAVING (" & cmb_con_fields.Text & cmb_operator.Text & Val(txt_condition.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ") "

                        End If


                    Case Else
                        If cmb_operator.Text.ToUpper = "LIKE" Then
                            ' Text LIKE is a prefix match: condition "ab" gives LIKE 'ab%'. Other
                            ' operators compare against the quoted, escaped text as typed.
                            strHaving = " HAVING (" & cmb_con_fields.Text & " LIKE '" & MySqlHelper.EscapeString(txt_condition.Text) & "%') "

                        ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                            strHaving = " HAVING (" & cmb_con_fields.Text & " NOT LIKE '" & MySqlHelper.EscapeString(txt_condition.Text) & "%') "

                        Else
                            strHaving = " HAVING (" & cmb_con_fields.Text & cmb_operator.Text & "'" & MySqlHelper.EscapeString(txt_condition.Text) & "') "

                        End If

                End Select

            End If


        Catch ex As Exception
            strHaving = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetHAVING", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


        Return strHaving
    End Function
    Private Function IsListedItem(ByVal pCombo As DevExpress.XtraEditors.ComboBoxEdit) As Boolean
        ' Case-insensitive comparison, and Nothing entries are skipped.
        For Each item As Object In pCombo.Properties.Items
            If item IsNot Nothing AndAlso String.Equals(item.ToString(), pCombo.Text, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
#End Region

    ''' <summary>
    ''' The connection opened here stays open for the form's lifetime. The other methods switch its
    ''' database and CloseMe closes it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _DATABASENAME = databasename
        PARTY_ADDRESS = ""
        common = New GARRETRA.Common.ControlBindings
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databasename)

        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()

    End Sub
    Public Sub ShowMeNow(ByVal parant As Form, ByVal pcoid As Integer, ByVal pUserid As Int32)
        Me.MdiParent = parant
        Me.Text = "Item Register"

        COMPANY_ID = pcoid
        _USERID = pUserid

        ' _REP_ID must be set before AddTemplates, because GetTemplates selects rep_master rows by
        ' it.
        _REP_ID = 501
        _REP_FRM_ID = 0
        _REP_NAME = "New"

        flx.Rows.Count = 0
        flx.Cols.Count = 0

        _SETTINGS = New GARRETRA.Reports.[interface].Settings(Me.MdiParent, _REP_ID, _REP_FRM_ID, _REP_NAME)

        ' Builds a number format with one zero per company decimal place: 2 decimals gives
        ' Space(2) → "00" → "0.00", and 0 decimals gives "0.".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")

        LayoutControlGroup5.Expanded = False


        btn_save.Enabled = False
        hideContainerRight.Enabled = False
        btn_proper.Enabled = False

        lc_find.Expanded = True

        lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        ' Fixed positions 0, 1 and 2 for the srno, template and id columns.
        bgrdcol.srno = 0
        bgrdcol.template = 1
        bgrdcol.id = 2


        ' Controls are only initialised and the form only shown when the template list loaded.
        ' Otherwise the form is torn down without appearing.
        If AddTemplates() = True Then
            InitializeCtrls()
            Me.Show()
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Runs both from FormClosing and from ShowMeNow's failure path. Errors are swallowed, and the
    ''' Finally closes the connection in every case.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_DATA.Dispose()
            DTBLE_LEDGER.Dispose()
            DTBLE_COMPANY.Dispose()
            validator = Nothing
            common = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally : If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub
    Private Sub repselectionform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Function GetTemplates() As DataTable
        Dim TABLE As New DataTable
        Dim STSQL As String = ""
        ' Templates are stored in the prefixed "defaultsas" database, not the company database.
        Dim STDBNAME As String = Services.GetDBPrefix & "defaultsas"
        Try
            STSQL = "SELECT * FROM rep_master WHERE (rep_id=" & _REP_ID & ");"

            CONN.ChangeDatabase(STDBNAME)
            Using DBAdopter As New MySqlDataAdapter(STSQL, CONN)
                DBAdopter.Fill(TABLE)
            End Using
        Catch ex As Exception
            MessageBox.Show("Routines: [GetTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Nothing tells AddTemplates that loading failed.
            TABLE = Nothing
        Finally
            ' Runs on success and failure alike, so later queries on CONN go back to the company
            ' database.
            CONN.ChangeDatabase(Services.GetDBPrefix & _DATABASENAME)
        End Try

        Return TABLE
    End Function
    Private Function AddTemplates() As Boolean
        Dim STSUCCESS As Boolean = False
        Dim RELEVNNVGROUP As DevExpress.XtraNavBar.NavBarGroup
        Dim BAROD As Integer = 0
        Try
            Dim TEMPLATES As DataTable = GetTemplates()
            If TEMPLATES Is Nothing Then Return False

            navbar.BeginUpdate()

            ' The bar is rebuilt from scratch, so repeated calls don't duplicate entries.
            navbar.Groups.Clear()
            navbar.Items.Clear()

            RELEVNNVGROUP = AddNavGroups("Report Templates", False)

            ' "New" is always the first item and has tag 0. Saved templates follow, each tagged
            ' with its TrnasID.
            AddNavGroupItem("New", RELEVNNVGROUP, 0)

            For Each ROWE1 As DataRow In TEMPLATES.Rows
                AddNavGroupItem(ROWE1("rep_name"), RELEVNNVGROUP, ROWE1("TrnasID"))
            Next


            navbar.EndUpdate()

            STSUCCESS = True
        Catch ex As Exception
            STSUCCESS = False
            MessageBox.Show("Routines: [AddTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try

        Return STSUCCESS
    End Function
    Private Function AddNavGroups(ByVal pCaption As String, Optional ByVal pNavigationPaneVisible As Boolean = True) As DevExpress.XtraNavBar.NavBarGroup
        Dim STrelevnNVGROUP As New DevExpress.XtraNavBar.NavBarGroup
        Try

            ' Captions are converted to proper case, e.g. "NEW" → "New".
            STrelevnNVGROUP.Caption = StrConv(pCaption, VbStrConv.ProperCase)
            STrelevnNVGROUP.NavigationPaneVisible = pNavigationPaneVisible
            navbar.Groups.Add(STrelevnNVGROUP)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return STrelevnNVGROUP
    End Function
    Private Function AddNavGroupItem(ByVal pCaption As String, ByVal pNavBarGroup As DevExpress.XtraNavBar.NavBarGroup, ByVal pTag As Integer) As DevExpress.XtraNavBar.NavBarItem
        Dim STNAVBARITEM As New DevExpress.XtraNavBar.NavBarItem
        Try
            STNAVBARITEM.Caption = StrConv(pCaption, VbStrConv.ProperCase)
            STNAVBARITEM.Tag = pTag

            ' The item is linked into the group by looking up the group's index in navbar.Groups,
            ' so the group must already have been added there by AddNavGroups.
            navbar.Groups(navbar.Groups.IndexOf(pNavBarGroup)).ItemLinks.Add(STNAVBARITEM)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroupItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return STNAVBARITEM
    End Function
    Private Sub InitializeCtrls()
        cmb_gp1.Properties.Items.Add("NONE")
        cmb_gp2.Properties.Items.Add("NONE")

        ' SelectedIndex 0 selects the first entry in each list. For cmb_account, a change of index
        ' fires cmb_account_SelectedIndexChanged, which sets up txt_account's lookup.
        cmb_gp1.SelectedIndex = 0
        cmb_gp2.SelectedIndex = 0


        cmb_account.SelectedIndex = 0
        cmb_operator.SelectedIndex = 0

        ' The date range defaults to the company's period start and end.
        txt_frm_dt.Text = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0)
        txt_to_dt.Text = validator.GetCompanyPediodEnd(COMPANY_ID, CONN, 0)

        common.SetCompanyCheckedCmbList(cmb_comp, COMPANY_ID, CONN, _USERID, "")
        common.SetMenuCheckedCmbList(txt_menu, CONN, GARRETRA.Common.Enumerations.MENUTYPES.BILL_TRANS, _USERID, False, False)

    End Sub
    Private Sub btn_close_Click(sender As System.Object, e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shared by both date boxes; moves the caret to the start of the text on entry.
    ''' </summary>
    Private Sub txt_frm_dt_Enter(sender As Object, e As EventArgs) Handles txt_frm_dt.Enter, txt_to_dt.Enter
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub cmb_account_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_account.SelectedIndexChanged
        txt_account.Enabled = True
        ' Points txt_account at the lookup that matches the filter type GetWHERE will use. Any
        ' unrecognised type disables the box.
        Select Case cmb_account.Text.ToUpper
            Case "ACCOUNT", "A/C WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Account here"
                common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, COMPANY_ID, CONN)
            Case "PARTY GROUP"
                txt_account.Properties.NullValuePrompt = "Select Party Group here"
                common.SetPartyGroupLookUp(txt_account, CONN)
            Case "BROKER", "BROKER WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Broker here"
                common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, COMPANY_ID, CONN)
            Case "ITEM"
                txt_account.Properties.NullValuePrompt = "Select Item here"
                common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.ITEMS, CONN)
            Case "ITEM GROUP"
                txt_account.Properties.NullValuePrompt = "Select Item Group here"
                common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.ITEM_GROUPS, CONN)
            Case Else
                txt_account.Enabled = False


        End Select

    End Sub
    Private Sub txt_account_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_account.LostFocus
        ' Text that matches no lookup entry is cleared to 0, so GetWHERE adds no filter for it.
        If txt_account.IsDisplayTextValid = False Then
            txt_account.ClosePopup()
            txt_account.EditValue = 0
        End If
    End Sub
    Private Sub txt_account_QueryCloseUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_account.QueryCloseUp
        ' Moves focus to the next control once a value is picked from the popup.
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_show_Click(sender As Object, e As EventArgs) Handles btn_show.Click
        ' CallReport is called with an empty string.
        CallReport("")
    End Sub
End Class
