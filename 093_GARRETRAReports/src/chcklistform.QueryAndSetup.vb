' Builds the SQL filter and sort clauses for an account check-list report from the form's
' controls, and sets up and tears down the form around them. The constructor opens one MySQL
' connection (CONN) that every later query here shares; ShowMeNow must follow it, since it loads
' the saved templates into the nav bar and only shows the form when that succeeds. GetWHERE,
' GetORDERBY and GetHAVING each return a clause string, and GetHAVING depends on GetListedOperator
' and QuoteIdentifier. The Show button calls GetData and WriteDataTable, then lays out the grid
' through InitializeColumns and the _SETTINGS object. CloseMe releases the tables and closes CONN
' both on form closing and when setup fails.
Imports DevExpress.XtraNavBar
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts from an AcDate range in yyyy/MM/dd form, then appends each non-blank condition with
    ''' AND in a fixed order: account filter, company, menu type, record type, account group, user.
    ''' Example: account 15 under ACCOUNT and companies "1,2" give "WHERE (garretra.AcDate BETWEEN
    ''' ...) AND (garretra.AcTrnasID=15) AND (garretra.CompanyID in (1,2))". The CDate calls on this
    ''' first line run before the Try.
    ''' </summary>
    Private Function GetWHERE() As String
        GetWHERE = " WHERE (garretra.AcDate BETWEEN '" & CDate(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' AND '" & CDate(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') "
        Dim _Condition As String = ""
        Dim _CompanyCheckedCondition As String = ""
        Dim _DateSearchCondition As String = ""
        Dim _MenuCheckedCondition As String = ""
        Dim _RecordCheckedCondition As String = ""
        Dim _ACGroupCheckedCondition As String = ""
        Dim _UserCheckedCondition As String = ""
        Try
            ' The account selector decides which column the looked-up id filters, and only an id
            ' above zero adds a condition, so the 0 that txt_account_LostFocus sets means no
            ' account filter. POSTING DATE adds no id filter and instead replaces the base clause
            ' so the range applies to PostingDate.
            Select Case cmb_account.Text.ToUpper
                Case "ACCOUNT", "A/C WITH ADD"
                    If Val(txt_account.EditValue) > 0 Then _DateSearchCondition = " (garretra.AcTrnasID=" & txt_account.EditValue & ") "
                Case "PARTY GROUP"
                    If Val(txt_account.EditValue) > 0 Then _DateSearchCondition = " (PARTY_GRP.TrnasID=" & Val(txt_account.EditValue) & ") "
                Case "BROKER", "BROKER WITH ADD"
                    If Val(txt_account.EditValue) > 0 Then _DateSearchCondition = " (garretra.bcd=" & txt_account.EditValue & ") "
                Case "POSTING DATE"
                    GetWHERE = " WHERE (garretra.PostingDate BETWEEN '" & CDate(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' AND '" & CDate(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') "
            End Select
            ' Each checked combo's EditValue goes straight inside IN (...), so it is used as a
            ' comma-separated id list; whether a filter applies is judged by the combo's Text, not
            ' by EditValue.
            If cmb_comp.Text.Trim.Length > 0 Then _CompanyCheckedCondition = " (garretra.CompanyID in (" & cmb_comp.EditValue & ")) "
            If txt_menu.Text.Trim.Length > 0 Then _MenuCheckedCondition = " (garretra.MenuType in (" & txt_menu.EditValue & ")) "
            If cmb_records.Text.Trim.Length > 0 Then _RecordCheckedCondition = " (garretra.RecType in (" & cmb_records.EditValue & "))"
            If cmb_ac_groups.Text.Trim.Length > 0 Then _ACGroupCheckedCondition = " (acgroupmaster.TrnasID in (" & cmb_ac_groups.EditValue & "))"
            ' The user table is qualified with the prefix from Services.GetDBPrefix, the same
            ' prefix GetTemplates uses for the defaultsas schema.
            If cmb_user.Text.Trim.Length > 0 Then _UserCheckedCondition = " (" & Services.GetDBPrefix & "defaultsas.usermster.uid in (" & cmb_user.EditValue & "))"

            ' Each block appends only a non-blank condition, so no AND is ever followed by an
            ' empty operand.
            If Not _DateSearchCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _DateSearchCondition
            End If
            If Not _CompanyCheckedCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _CompanyCheckedCondition
            End If
            If Not _MenuCheckedCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _MenuCheckedCondition
            End If
            If Not _RecordCheckedCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _RecordCheckedCondition
            End If
            If Not _ACGroupCheckedCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _ACGroupCheckedCondition
            End If
            If Not _UserCheckedCondition.Trim.Length > 0 Then
            Else
                GetWHERE = GetWHERE & " AND " & _UserCheckedCondition
            End If
        Catch ex As Exception
            ' On any error inside the Try the caller gets a single space, which adds no WHERE
            ' clause at all.
            GetWHERE = " "
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetWHERE", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    Private Function GetGROUPBY() As String
        GetGROUPBY = " "
        Dim colname As String = ""
        Try
            If chk_colmnsumm.Checked = True Then

            End If
        Catch ex As Exception
            GetGROUPBY = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetGROUPBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Maps a grid caption to its column name through the settings object; an empty result on error
    ''' lets GetORDERBY skip that grouping.
    ''' </summary>
    Private Function GetColName(pCaption As String) As String
        GetColName = ""
        Try
            GetColName = _SETTINGS.GetColumnName(pCaption)
        Catch ex As Exception
            GetColName = ""
            MessageBox.Show("[GetColName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Always sorts by AcDate then VoucherNo, with the group columns appended after. Example: gp1
    ''' mapped to name X and gp2 "NONE" give " order by garretra.AcDate,garretra.VoucherNo ,X". An
    ''' error yields "", meaning no ORDER BY.
    ''' </summary>
    Private Function GetORDERBY() As String
        GetORDERBY = " order by garretra.AcDate,garretra.VoucherNo "
        Dim colname As String = ""
        Try
            ' "NONE" means no grouping; a caption that maps to no column name is skipped as well.
            If Not cmb_gp1.Text.ToUpper.Equals("NONE") Then
                colname = GetColName(cmb_gp1.Text)
                If colname.Trim.Length > 0 Then GetORDERBY = GetORDERBY & "," & colname
            End If
            If Not cmb_gp2.Text.ToUpper.Equals("NONE") Then
                colname = GetColName(cmb_gp2.Text)
                If colname.Trim.Length > 0 Then GetORDERBY = GetORDERBY & "," & colname
            End If

        Catch ex As Exception
            GetORDERBY = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetORDERBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Returns " " when no condition field is chosen; otherwise builds one HAVING test on that
    ''' field from cmb_operator and txt_condition.
    ''' </summary>
    Private Function GetHAVING() As String
        GetHAVING = " "
        Try
            If Not cmb_con_fields.Text.Trim.Length > 0 Then
            Else
                Dim coltype As String = _SETTINGS.GetColumnDataType(cmb_con_fields.Text)
                Dim colName As String = QuoteIdentifier(cmb_con_fields.Text)
                ' The first three letters of the column's data type pick numeric handling (DOU,
                ' INT, DEC) or text handling. Numbers cannot take a pattern, so LIKE becomes = and
                ' NOT LIKE becomes <>; Val with the invariant culture always writes a dot as the
                ' decimal point. Example: "12,5" is read by Val as 12, giving "=12".
                Select Case Mid(coltype, 1, 3).ToUpper
                    Case "DOU", "INT", "DEC"
                        Dim numValue As String = Val(txt_condition.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                        If cmb_operator.Text.ToUpper = "LIKE" Then
                            GetHAVING = " HAVING (" & colName & "=" & numValue & ") "
                        ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                            GetHAVING = " HAVING (" & colName & "<>" & numValue & ") "
                        Else
                            GetHAVING = " HAVING (" & colName & GetListedOperator() & numValue & ") "
                        End If
                    Case Else
                        ' Text is escaped for MySQL, and the LIKE forms append % so they match by
                        ' prefix. Example: "AB" with LIKE gives `field` LIKE 'AB%'.
                        Dim textValue As String = MySqlHelper.EscapeString(txt_condition.Text)
                        If cmb_operator.Text.ToUpper = "LIKE" Then
                            GetHAVING = " HAVING (" & colName & " LIKE '" & textValue & "%') "
                        ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                            GetHAVING = " HAVING (" & colName & " NOT LIKE '" & textValue & "%') "
                        Else
                            GetHAVING = " HAVING (" & colName & GetListedOperator() & "'" & textValue & "') "
                        End If
                End Select
            End If
        Catch ex As Exception
            GetHAVING = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetHAVING", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Wraps the trimmed name in backticks and doubles any backtick inside, so the whole name is
    ''' read as one identifier. Example: a`b becomes `a``b`.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal pName As String) As String
        Return "`" & pName.Trim.Replace("`", "``") & "`"
    End Function
    ''' <summary>
    ''' Only text that is one of cmb_operator's own items passes through; anything else throws,
    ''' which GetHAVING's catch turns into "" plus a message.
    ''' </summary>
    Private Function GetListedOperator() As String
        If Not cmb_operator.Properties.Items.Contains(cmb_operator.Text) Then
            Throw New ArgumentException("Unknown operator: " & cmb_operator.Text)
        End If
        Return cmb_operator.Text
    End Function

    ''' <summary>
    ''' Services is created before CONN because the connection string comes from it; the connection
    ''' is opened here and stays open until CloseMe.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _USERID = 0
        _DATABASENAME = databasename
        PARTY_ADDRESS = ""
        DTBLE_DATA = New DataTable
        DTBLE_LEDGER = New DataTable
        DTBLE_COMPANY = New DataTable
        common = New GARRETRA.Common.ControlBindings
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' Needs CONN and Services from the constructor. Report id 201 with format id 0 and name "New"
    ''' puts the form in new-layout state before the settings object is created from them.
    ''' </summary>
    Public Overloads Sub ShowMeNow(ByVal parant As Form, ByVal pcoid As Integer, ByVal pUserid As Integer)
        MdiParent = parant
        Text = "Account Check List"
        COMPANY_ID = pcoid
        _USERID = pUserid

        _REP_ID = 201
        _REP_FRM_ID = 0
        _REP_NAME = "New"
        flx.Rows.Count = 0
        flx.Cols.Count = 0
        _SETTINGS = New GARRETRA.Reports.[interface].Settings(MdiParent, _REP_ID, _REP_FRM_ID, _REP_NAME)
        ' One zero per decimal place after "0.". Example: 2 decimals gives Space(2), whose spaces
        ' become "00", so the format is "0.00".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")
        LayoutControlGroup5.Expanded = False
        btn_save.Enabled = False
        hideContainerRight.Enabled = False
        btn_proper.Enabled = False
        lc_find.Expanded = True
        lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        With bgrdcol
            .srno = 0
            .template = 1
            .id = 2
        End With
        ' When the template list cannot be built, the form is never shown and CloseMe frees what
        ' the constructor allocated.
        If AddTemplates() = True Then
            InitializeCtrls()
            Show()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Runs both from FormClosing and from ShowMeNow's failure path; the Finally closes CONN even
    ''' if disposing throws.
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

        Finally
            If Not CONN.State = ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub
    Private Sub repselectionform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Reads the saved layouts for _REP_ID; on error it shows a message and returns an empty table,
    ''' so AddTemplates then lists only "New".
    ''' </summary>
    Private Function GetTemplates() As DataTable
        GetTemplates = New DataTable
        Dim sql As String = ""
        Try
            sql = "SELECT * FROM " & Services.GetDBPrefix & "defaultsas.rep_master WHERE (rep_id=" & _REP_ID & ");"
            Using Adptr As New MySqlDataAdapter(sql, CONN)
                Adptr.Fill(GetTemplates)
            End Using
        Catch ex As Exception
            MessageBox.Show("Routines: [GetTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the nav bar from scratch: one group, a "New" item tagged 0 (matching _REP_FRM_ID 0
    ''' for a new layout), then one item per saved template tagged with its TrnasID. BeginUpdate and
    ''' EndUpdate batch the redraw.
    ''' </summary>
    Private Function AddTemplates() As Boolean
        AddTemplates = False
        Try
            navbar.BeginUpdate()
            navbar.Groups.Clear()
            navbar.Items.Clear()
            Dim NVGrp As NavBarGroup
            Dim k As Integer = 0

            NVGrp = AddNavGroups("Report Templates", False)
            AddNavGroupItem("New", NVGrp, 0)
            For Each rw As DataRow In GetTemplates.Rows
                AddNavGroupItem(rw("rep_name"), NVGrp, rw("TrnasID"))
            Next
            navbar.EndUpdate()
            AddTemplates = True
        Catch ex As Exception
            AddTemplates = False
            MessageBox.Show("Routines: [AddTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The caption is proper-cased, e.g. "REPORT TEMPLATES" becomes "Report Templates"; the group
    ''' is returned even if adding it fails.
    ''' </summary>
    Private Function AddNavGroups(ByVal pCaption As String, Optional ByVal pNavigationPaneVisible As Boolean = True) As NavBarGroup

        AddNavGroups = New NavBarGroup
        Try
            AddNavGroups.Caption = StrConv(pCaption, vbProperCase)


            AddNavGroups.NavigationPaneVisible = pNavigationPaneVisible
            navbar.Groups.Add(AddNavGroups)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Finds the group by its index in navbar.Groups, so the group must already have been added, as
    ''' AddNavGroups does; the tag carries the template id.
    ''' </summary>
    Private Function AddNavGroupItem(ByVal pCaption As String, ByVal pNavBarGroup As NavBarGroup, ByVal pTag As Integer) As NavBarItem

        AddNavGroupItem = New NavBarItem
        Try
            AddNavGroupItem.Caption = StrConv(pCaption, vbProperCase)
            AddNavGroupItem.Tag = pTag
            navbar.Groups(navbar.Groups.IndexOf(pNavBarGroup)).ItemLinks.Add(AddNavGroupItem)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroupItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The date range defaults to the company's period start and end, and the company, menu, user
    ''' and account-group checked lists are filled for the current user and connection.
    ''' </summary>
    Private Sub InitializeCtrls()
        cmb_gp1.Properties.Items.Add("NONE")
        cmb_gp2.Properties.Items.Add("NONE")
        cmb_gp1.SelectedIndex = 0
        cmb_gp2.SelectedIndex = 0
        cmb_account.SelectedIndex = 0
        cmb_operator.SelectedIndex = 0
        txt_frm_dt.Text = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0, "")
        txt_to_dt.Text = validator.GetCompanyPediodEnd(COMPANY_ID, CONN, 0, "")
        common.SetCompanyCheckedCmbList(cmb_comp, COMPANY_ID, CONN, _USERID, "", False, True, "")
        common.SetMenuCheckedCmbList(txt_menu, CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _USERID, False, False)
        common.SetUserCheckedCmbList(cmb_user, CONN, Services.GetDBPrefix)
        common.SetAccountGroupCheckedCmbList(cmb_ac_groups, CONN)
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Close()
    End Sub

    ''' <summary>
    ''' Sending Home on entry to either date box puts the caret at the first character.
    ''' </summary>
    Private Sub txt_frm_dt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_frm_dt.Enter, txt_to_dt.Enter
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' Re-binds txt_account to the lookup matching the selector; any other choice, such as POSTING
    ''' DATE, disables it because GetWHERE then uses no id.
    ''' </summary>
    Private Sub cmb_account_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_account.SelectedIndexChanged
        txt_account.Enabled = True
        Select Case cmb_account.Text.ToUpper
            Case "ACCOUNT", "A/C WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Account here"
                common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, COMPANY_ID, CONN)
            Case "PARTY GROUP"
                txt_account.Properties.NullValuePrompt = "Select Party Group here"
                common.SetPartyGroupLookUp(txt_account, CONN)
            Case "BROKER", "BROKER WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Broker here"
                common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Broker, COMPANY_ID, CONN)
            Case Else
                txt_account.Enabled = False
        End Select
    End Sub
    ''' <summary>
    ''' Text that matches no lookup entry resets the value to 0, which GetWHERE reads as no account
    ''' filter.
    ''' </summary>
    Private Sub txt_account_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_account.LostFocus
        If Not txt_account.IsDisplayTextValid Then
            txt_account.ClosePopup()
            txt_account.EditValue = 0
        End If
    End Sub
    ''' <summary>
    ''' Closing the popup sends Tab, moving focus to the next control.
    ''' </summary>
    Private Sub txt_account_QueryCloseUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_account.QueryCloseUp
        SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' The nav bar and Show button are disabled while loading and re-enabled at the end whether or
    ''' not GetData and WriteDataTable succeed. Report type 0 is passed to both header setters.
    ''' </summary>
    Private Sub btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show.Click
        Dim _REPORT_TYPE As Integer = 0
        GetCompanyData()
        flx.Rows.Count = 0
        flx.Cols.Count = 0
        navbar.Enabled = False
        btn_show.Enabled = False
        If GetData() Then
            ' A fresh ledger table is created before WriteDataTable, and InitializeColumns sizes
            ' the grid from its columns.
            DTBLE_LEDGER = New DataTable
            If WriteDataTable() = True Then
                Cursor = Cursors.WaitCursor
                GROUP_1_COL = cmb_gp1.Text
                GROUP_2_COL = cmb_gp2.Text
                btn_print.Enabled = False
                InitializeColumns()
                SetComapnyHead(_REPORT_TYPE)
                SetReportColHeader(_REPORT_TYPE)
                ' The filter captions, grid, progress bar, summary flag and decimal format are all
                ' assigned before LoadEntries is called.
                _SETTINGS.Group1_Text = cmb_account.Text
                _SETTINGS.Group1_Value = txt_account.Text
                _SETTINGS.Group2_Text = cmb_gp1.Text
                _SETTINGS.Group3_Text = cmb_gp2.Text
                _SETTINGS.FlxGridReport = flx
                _SETTINGS.ProgressBarCtrl = pbar
                _SETTINGS.Summary = chk_colmnsumm.Checked
                _SETTINGS.DesimalFormat = COMPANY_DESIMALS_FORMAT
                _SETTINGS.LoadEntries()
                chk_saveas.Checked = False
                txt_name.Text = _REP_NAME
                _SETTINGS.SetGrdColumns(FLX_PRO)
                _SETTINGS.FillPropertyData(FLX_PRO)
                hideContainerRight.Enabled = True
                btn_proper.Enabled = True
                cmb_con_fields.Text = cmb_con_fields.Tag

                btn_print.Enabled = True
                dp_property.Enabled = GetRepotLoaded()
                DTBLE_LEDGER.Dispose()
                Cursor = Cursors.Default
            End If
        End If
        navbar.Enabled = True
        btn_show.Enabled = True
        flx.Focus()
    End Sub
    ''' <summary>
    ''' Gives the grid one column per ledger column. When stored settings exist for _REP_FRM_ID, no
    ''' names are written here; only when none exist and SaveSettings succeeds is each column named
    ''' and given UserData: name; caption with underscores as spaces; 1; 1 for Double or Decimal
    ''' else 0; type name; index; width. Example: Double column "Net_Amt" at index 3 gives
    ''' "Net_Amt;Net Amt;1;1;Double;3;" then its width.
    ''' </summary>
    Private Sub InitializeColumns()
        Dim k As Integer = 0
        Try
            With flx
                .Rows.Count = 0
                .Cols.Count = DTBLE_LEDGER.Columns.Count
                .Cols.Fixed = 0
                Using DrawDta As New GARRETRA.Reports.[interface].GetResultSet
                    _SETTINGS.SettingsTable = DrawDta.GetReportSettings(_REP_FRM_ID, CONN)
                    If _SETTINGS.SettingsTable.Rows.Count > 0 Then
                    Else
                        If _SETTINGS.SaveSettings(DTBLE_LEDGER, _REP_ID, _REP_FRM_ID, _REP_NAME) Then
                            For Each col As DataColumn In DTBLE_LEDGER.Columns
                                .Cols(k).Name = col.ColumnName
                                Select Case Mid(col.DataType.Name.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                        .Cols(k).UserData = col.ColumnName & ";" & col.ColumnName.Replace("_", " ") & ";1;" & "1;" & col.DataType.Name & ";" & k.ToString & ";" & .Cols(k).Width.ToString
                                    Case Else
                                        .Cols(k).UserData = col.ColumnName & ";" & col.ColumnName.Replace("_", " ") & ";1;" & "0;" & col.DataType.Name & ";" & k.ToString & ";" & .Cols(k).Width.ToString
                                End Select
                                ' Columns whose names contain an underscore are hidden, so they
                                ' never appear in the find list either.
                                .Cols(k).Visible = Not col.ColumnName.Contains("_")
                                k = k + 1
                            Next
                        End If
                    End If
                End Using
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - InitializeColumns", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
        End Try
    End Sub


End Class
