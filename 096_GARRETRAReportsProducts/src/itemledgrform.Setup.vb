' Builds and tears down an item ledger report form that works over one MySQL connection, opened in
' the constructor and kept on the form's shared fields. ShowMeNow must run after construction: it
' sets the company, user and report id, then calls AddTemplates. AddTemplates reads saved
' templates through GetTemplates, which briefly switches the connection to the defaults database,
' and lists them in the navigation bar. If that succeeds, InitializeCtrls fills the filter
' controls and the form is shown; otherwise CloseMe releases everything. Changing the account-type
' combo rebinds txt_account to a different lookup source, and closing the form runs CloseMe, which
' closes the connection.
Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"


    ''' <summary>
    ''' Every close, including the one from btn_close, goes through CloseMe, so the shared
    ''' connection is closed when the form closes.
    ''' </summary>
    Private Sub repselectionform_FormClosing(ByVal sender As System.Object,
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub


    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub


#End Region

#Region "Template"
    Private Function GetTemplates() As DataTable
        Dim DTBLE_TEMP As New DataTable
        Dim SQL_STR As String = ""
        ' Templates live in a separate database that has the same prefix as the report database.
        Dim myDATABASE As String = Services.GetDBPrefix & "defaultsas"

        Try
            ' _REP_ID must already be set (ShowMeNow sets it to 101), or the query text is built
            ' from its default value.
            SQL_STR = "SELECT * FROM rep_master WHERE (rep_id=" & _REP_ID & ");"
            CONN.ChangeDatabase(myDATABASE)
            Using DA = New MySql.Data.MySqlClient.MySqlDataAdapter(SQL_STR, CONN)
                DA.Fill(DTBLE_TEMP)
            End Using
        Catch ex As Exception
            MessageBox.Show("Routines: [GetTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Nothing tells AddTemplates that the read failed; it then returns False and ShowMeNow
            ' closes the form.
            DTBLE_TEMP = Nothing
        Finally
            ' Runs even after a failed query, so later queries on CONN still hit the report
            ' database.
            CONN.ChangeDatabase(Services.GetDBPrefix & _DATABASENAME)
        End Try
        Return DTBLE_TEMP
    End Function

    Private Function AddTemplates() As Boolean

        Dim BOOL_RESULT As Boolean = False

        Try

            Dim IconBase As DevExpress.XtraNavBar.NavBarGroup
            Dim TEMPLATES As DataTable = GetTemplates()
            If TEMPLATES Is Nothing Then Return False

            navbar.BeginUpdate()

            navbar.Groups.Clear()
            navbar.Items.Clear()

            ' A single group holds every template; its navigation pane is hidden.
            IconBase = AddNavGroups("Report Templates", False)

            ' The fixed "New" entry, tagged 0, comes before the saved templates. This matches the
            ' "New" name and 0 form id that ShowMeNow starts with.
            AddNavGroupItem("New", IconBase, 0)

            For Each DTrow2 As DataRow In TEMPLATES.Rows
                ' TrnasID is converted to Integer for the tag; a value that cannot convert throws,
                ' and the Catch makes the method return False.
                AddNavGroupItem(DTrow2("rep_name"), IconBase, DTrow2("TrnasID"))
            Next
            navbar.EndUpdate()
            BOOL_RESULT = True
        Catch ex As Exception
            BOOL_RESULT = False
            MessageBox.Show("Routines: [AddTemplates]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try

        Return BOOL_RESULT

    End Function

    Private Function AddNavGroups(ByVal pCaption As String, Optional pNavigationPaneVisible As Boolean = True) As DevExpress.XtraNavBar.NavBarGroup
        Dim pNavGroup As New DevExpress.XtraNavBar.NavBarGroup
        Try
            ' Proper case turns, for example, "stock REPORT" into "Stock Report".
            pNavGroup.Caption = StrConv(pCaption, VbStrConv.ProperCase)
            pNavGroup.NavigationPaneVisible = pNavigationPaneVisible
            navbar.Groups.Add(pNavGroup)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
        Return pNavGroup
    End Function

    Private Function AddNavGroupItem(ByVal pCaption As String, ByVal pNavBarGroup As DevExpress.XtraNavBar.NavBarGroup, pTag As Integer) As DevExpress.XtraNavBar.NavBarItem
        Dim pNavItem As New DevExpress.XtraNavBar.NavBarItem
        Try
            pNavItem.Caption = StrConv(pCaption, VbStrConv.ProperCase)
            pNavItem.Tag = pTag
            ' The group must already be in navbar; otherwise IndexOf gives -1, the add throws, and
            ' the item is returned detached.
            navbar.Groups(navbar.Groups.IndexOf(pNavBarGroup)).ItemLinks.Add(pNavItem)
        Catch ex As Exception
            MessageBox.Show("Routines: [AddNavGroupItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
        Return pNavItem
    End Function


    Private Sub InitializeCtrls()

        ' Index 0 picks "NONE" only when these lists had no items before.
        cmb_gp1.Properties.Items.Add("NONE")
        cmb_gp2.Properties.Items.Add("NONE")

        cmb_gp1.SelectedIndex = 0
        cmb_gp2.SelectedIndex = 0

        ' Selecting index 0 raises SelectedIndexChanged, which binds txt_account's lookup before
        ' the user touches it.
        cmb_account.SelectedIndex = 0
        cmb_operator.SelectedIndex = 0


        ' Needs COMPANY_ID and an open CONN, so this runs only after ShowMeNow has set them.
        txt_frm_dt.Text = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0)
        txt_to_dt.Text = validator.GetCompanyPediodEnd(COMPANY_ID, CONN, 0)

        common.SetCompanyCheckedCmbList(cmb_comp, COMPANY_ID, CONN, _USERID)
        common.SetMenuCheckedCmbList(txt_menu, CONN, GARRETRA.Common.Enumerations.MENUTYPES.ALL, _USERID)

    End Sub


    Private Sub txt_frm_dt_Enter(sender As Object, e As EventArgs) Handles txt_frm_dt.Enter, txt_to_dt.Enter
        ' Puts the caret at the start of the date text when either box is entered.
        SendKeys.Send("{HOME}")
    End Sub


    Private Sub cmb_account_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_account.SelectedIndexChanged
        ' Enabled first; only the Else branch turns it back off.
        txt_account.Enabled = True


        ' Upper-casing makes the match ignore case, so "Party Group" matches "PARTY GROUP".
        Dim myText As String = cmb_account.Text.ToUpper
        Select Case myText

            Case "ACCOUNT", "A/C WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Account here"
                common.SetAccountLookUp(txt_account, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, COMPANY_ID, CONN)


            Case "PARTY GROUP"
                txt_account.Properties.NullValuePrompt = "Select Party Group here"
                common.SetPartyGroupLookUp(txt_account, CONN)


            Case "BROKER", "BROKER WITH ADD"
                txt_account.Properties.NullValuePrompt = "Select Broker here"
                common.SetAccountLookUp(txt_account, 1, COMPANY_ID, CONN)


            Case "ITEM"
                txt_account.Properties.NullValuePrompt = "Select Item here"
                common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.ITEMS, CONN)


            Case "ITEM GROUP"
                txt_account.Properties.NullValuePrompt = "Select Item Group here"
                common.SetMiscMasterLookUp(txt_account, GARRETRA.Common.Enumerations.MISCMASTERS.ITEM_GROUPS, CONN)


            Case Else

                ' Any other choice leaves no lookup bound and keeps the box disabled.
                txt_account.Enabled = False

        End Select

    End Sub

    Private Sub txt_account_LostFocus(sender As Object, e As EventArgs) Handles txt_account.LostFocus
        ' Text that matches no lookup entry is cleared to 0 rather than kept.
        If txt_account.IsDisplayTextValid = False Then

            txt_account.ClosePopup()
            txt_account.EditValue = 0

        End If
    End Sub

    Private Sub txt_account_QueryCloseUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_account.QueryCloseUp
        ' Tab moves focus on after a pick, which also raises LostFocus and its validation.
        SendKeys.Send("{TAB}")
    End Sub
#End Region


#Region "Report Creation"

    Sub New(ByVal databasename As String)
        InitializeComponent()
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
        ' The connection stays open for the form's life and is closed only in CloseMe.
        CONN.Open()

    End Sub

    Public Sub ShowMeNow(ByVal parant As Form, ByVal pcoid As Integer, ByVal pUserid As Integer)

        Me.MdiParent = parant
        Me.Text = "Item Ledger"
        COMPANY_ID = pcoid
        _USERID = pUserid
        _REP_ID = 101
        _REP_FRM_ID = 0
        _REP_NAME = "New"
        flx.Rows.Count = 0
        flx.Cols.Count = 0
        _SETTINGS = New GARRETRA.Reports.[interface].Settings(Me.MdiParent, _REP_ID, _REP_FRM_ID, _REP_NAME)
        ' For a company using 2 decimals, Space(2) gives two spaces, which become "00", giving
        ' "0.00". The totals and register code use this format for Double and Decimal cells.
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")
        LayoutControlGroup5.Expanded = False
        btn_save.Enabled = False
        hideContainerRight.Enabled = False
        lc_find.Expanded = True
        lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        With bgrdcol
            .srno = 0
            .template = 1
            .id = 2
        End With

        ' Controls are filled and the form shown only when the template list loaded.
        If AddTemplates() Then
            InitializeCtrls()
            Me.Show()
        Else
            CloseMe()
        End If


    End Sub

    ''' <summary>
    ''' Errors while disposing are swallowed. The Finally still closes the connection.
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
            ' Close runs only when the connection is not already closed.
            If Not CONN.State = ConnectionState.Closed Then
                CONN.Close()
            End If

        End Try
    End Sub

#End Region


End Class
