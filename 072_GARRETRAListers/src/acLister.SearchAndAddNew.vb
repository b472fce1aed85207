' Drives a lookup form in two stages: a search list on tab page 0 and an add-new-account page on
' tab page 1. Each change in txtSearch reruns SearchText. Up and Down in the search box move the
' current row of flxLister. Enter in the search box, Enter in the grid, a double-click on the grid
' or the select button all go through SelectItem, which copies the current grid row into a one-row
' _dTble and closes the form only when that works. The add-new path sets a caption, fills the
' group, party, city, state and transporter combos through _Services, and generates an account
' code from the typed name through _Validator. A form-level key handler maps Esc, Ctrl+S, F2,
' Ctrl+L, F3 and F4 to buttons, depending on the current tab page.
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Partial Public Class acLister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a comma-separated id list from companymaster rows whose TrnasID equals coid, adding
    ''' both TrnasID and MasterCoID from each row. For example, one row (5, 1) gives "5,1". When no
    ''' row is found the result is coid as text, such as "5". On an error a message is shown and
    ''' whatever string was built so far is returned.
    ''' </summary>
    Private Function GetGroupCompanyIds(ByVal coid As Integer, ByVal mysqlConn As MySqlConnection) As String
        Dim StrFind01 As String = ""
        Dim stSql As String = ""
        Dim dt As New DataTable
        Try
            stSql = "select TrnasID,MasterCoID from companymaster where (TrnasID=" & coid & ") group by TrnasID,MasterCoID;"
            Using cmd As New MySql.Data.MySqlClient.MySqlDataAdapter(stSql, mysqlConn)
                ' The command timeout reuses the connection's timeout value.
                cmd.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Fill(dt)
            End Using

            For Each MDrow As DataRow In dt.Rows
                ' GROUP BY removes only duplicate pairs, so an id can still appear twice, as in
                ' "5,5" when a company is its own master.
                StrFind01 = StrFind01 & MDrow.Item("TrnasID") & "," & MDrow.Item("MasterCoID") & ","
            Next
            If StrFind01.Trim.Length > 0 Then
                ' Drops the trailing comma that the loop leaves after the last id.
                StrFind01 = Mid$(StrFind01, 1, StrFind01.Length - 1)
            Else
                StrFind01 = coid
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetGroupCompanyIds", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return StrFind01
    End Function
    ''' <summary>
    ''' Applies only to the account types listed below. PARTY, P_CITY and P_ADD get captions and
    ''' widths, every other column is hidden, and P_ADD is then stretched to fill the remaining grid
    ''' width.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim totalWidth As Integer = 0
        Dim [ctype] As String = ""
        Try
            ' totalWidth is still 0 here, so this tests the first column and leaves the layout
            ' untouched when that column has no name.
            If flxLister.Cols.Item(totalWidth).Name.Trim.Length = 0 Then Exit Sub
            Select Case _AccountTypes
                Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.CASHBANK, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_CREDITORS, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_DEBTORS, GARRETRA.Common.Enumerations.ACCOUNTTYPES.OTHER_DEBTORS, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TRADING, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PURC_SALE_EXPENSE, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BALANCESHEET, GARRETRA.Common.Enumerations.ACCOUNTTYPES.LEDGER, GARRETRA.Common.Enumerations.ACCOUNTTYPES.LEDGERISSUE, GARRETRA.Common.Enumerations.ACCOUNTTYPES.STUDENTS
                    With flxLister
                        For N As Integer = 0 To .Cols.Count - 1
                            [ctype] = .Cols.Item(N).Name.ToUpper()
                            Select Case [ctype]
                                Case "PARTY"
                                    ' Both branches use width 250; only the caption changes for
                                    ' students.
                                    If _AccountTypes = GARRETRA.Common.Enumerations.ACCOUNTTYPES.STUDENTS Then
                                        .Cols.Item(N).Caption = "STUDENT"
                                        .Cols.Item(N).Width = 250
                                    Else
                                        .Cols.Item(N).Caption = "PARTY"
                                        .Cols.Item(N).Width = 250
                                    End If
                                Case "P_CITY"
                                    .Cols.Item(N).Caption = "CICTY"
                                    .Cols.Item(N).Width = 150
                                Case "P_ADD"
                                    .Cols.Item(N).Caption = "ADDRESS"
                                    .Cols.Item(N).Width = 100
                                Case Else
                                    .Cols(N).Visible = False
                            End Select
                        Next
                        ' Sums the widths of the visible columns other than P_ADD; hidden columns
                        ' take no space.
                        For C As Integer = 0 To .Cols.Count - 1
                            If .Cols(C).Visible Then
                                If .Cols.Item(C).Name.ToUpper <> "P_ADD" Then
                                    totalWidth += .Cols.Item(C).Width
                                End If
                            End If
                        Next
                        ' Example: PARTY 250 and P_CITY 150 on an 800-wide grid gives P_ADD a
                        ' width of 800 - 400 - 20 = 380.
                        .Cols("P_ADD").Width = .Width - totalWidth - 20
                    End With
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Sub

#Region "txtSearch Events"
    Private Sub txtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Enter
        ' Moves the caret to the end so that typed characters are added after the existing text.
        txtSearch.SelectionStart = txtSearch.Text.Length
    End Sub
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        ' The grid row changes while focus stays in the search box. Up stops at row 1, in line
        ' with SelectItem, which treats only rows above 0 as data. Handled keeps the key from also
        ' moving the caret.
        If e.KeyCode = Keys.Up Then
            If flxLister.Row > 1 Then flxLister.Row = flxLister.Row - 1
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            If flxLister.Row < flxLister.Rows.Count - 1 Then
                flxLister.Row = flxLister.Row + 1
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter goes through the select button, so it follows the same path as a click.
            BTN_SELECT.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Replaces _dTble with a new table that has one column per grid column, with the same name and
    ''' DataType, and one row copied from the current grid row. The first three letters of the type
    ''' name choose how each value is read: "String" and "DateTime" give STR and DAT, so the
    ''' displayed text is kept; other types, such as "Int32", go through Val. For example, "12.50"
    ''' becomes 12.5 and a blank cell becomes 0. Returns True only when a row above 0 is current.
    ''' Otherwise _dTble is left empty with no columns.
    ''' </summary>
    Private Function SelectItem() As Boolean
        Dim dRow As DataRow
        Dim Row As Integer = flxLister.Row
        Dim Success As Boolean = False
        Try
            _dTble = New DataTable
            With flxLister
                If Row > 0 Then
                    dRow = _dTble.NewRow
                    For N As Integer = 0 To .Cols.Count - 1
                        _dTble.Columns.Add(.Cols(N).Name, .Cols(N).DataType)
                        Select Case Mid$(.Cols(N).DataType.Name.ToUpper, 1, 3)
                            Case "STR", "DAT"
                                dRow(.Cols(N).Name) = .GetDataDisplay(Row, .Cols(N).Name)
                            Case Else
                                dRow(.Cols(N).Name) = Val(.GetDataDisplay(Row, .Cols(N).Name))
                        End Select
                    Next
                    _dTble.Rows.Add(dRow)
                    Success = True
                Else
                    XtraMessageBox.Show("There is data row item selected!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[SelectItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dRow = Nothing
        End Try
        Return Success
    End Function
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' Every keystroke, and every change made in code, reruns the search.
        SearchText()
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SELECT.Click
        ' The form stays open when no row could be taken, so the user can pick again.
        If SelectItem() Then Me.Close()
    End Sub
    Private Sub flx_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxLister.DoubleClick
        BTN_SELECT.PerformClick()
    End Sub
    Private Sub flx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxLister.KeyPress
        ' Character 13 is Enter, so pressing Enter in the grid selects the same way as a
        ' double-click does.
        If Asc(e.KeyChar) = 13 Then BTN_SELECT.PerformClick()
    End Sub
    Private Sub xtraLister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the references to the service helpers. Handlers that use them, such as
        ' LoadMasters, LoadAccounts and txtAccount_TextChanged, rely on them being set.
        _COMNFUNC = Nothing
        _Services = Nothing
        _Validator = Nothing
        _comndataserver = Nothing
    End Sub

#End Region
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Returns to the search page and puts focus back on the search box.
        tabCtrl.SelectedTabPageIndex = 0
        txtSearch.Focus()
    End Sub

    ''' <summary>
    ''' Reacts only when no other modifier key is held, apart from the Ctrl required by the Ctrl
    ''' shortcuts. Esc goes back one page or, on page 0, cancels. Ctrl+S saves on pages 1 and 2. F2
    ''' adds an account on page 0 or a group on page 1. Ctrl+L opens the ledger from page 0.
    ''' </summary>
    Private Sub xtraLister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                ' The Esc tests run in page order 0 to 3. When a back button lowers the page
                ' index, the lower indexes have already been tested, so one key press fires only
                ' one action.
                If tabCtrl.SelectedTabPageIndex = 0 Then BTN_CANCEL.PerformClick()
                If tabCtrl.SelectedTabPageIndex = 1 Then btnBack.PerformClick()
                If tabCtrl.SelectedTabPageIndex = 2 Then btnAcGrpBack.PerformClick()
                If tabCtrl.SelectedTabPageIndex = 3 Then btnLedgerBack.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                If tabCtrl.SelectedTabPageIndex = 1 Then
                    btnSave.PerformClick()
                ElseIf tabCtrl.SelectedTabPageIndex = 2 Then
                    btnAcgrpSave.PerformClick()
                End If
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F2 Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    BTN_ADD_NEW.PerformClick()
                ElseIf tabCtrl.SelectedTabPageIndex = 1 Then
                    btnaddnewGrp.PerformClick()
                End If
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.L Then
                If tabCtrl.SelectedTabPageIndex = 0 Then BTN_LEDGER.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F3 Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    ' F3 toggles CHK_SRC_CONTAIN and selects the whole search text, so the next
                    ' typed text replaces it.
                    CHK_SRC_CONTAIN.Checked = Not CHK_SRC_CONTAIN.Checked
                    txtSearch.SelectAll()
                End If
            End If
            If e.KeyCode = Keys.F4 Then
                If tabCtrl.SelectedTabPageIndex = 0 Then
                    ' F4 moves focus to RB_FILTER only while that control is shown.
                    If RB_FILTER.Visible = True Then
                        RB_FILTER.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnaddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ADD_NEW.Click
        ' Only the caption depends on the account type. Every type then goes through the same
        ' PrepareAddNew.
        Select Case _AccountTypes
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_DEBTORS
                lblNewType.Text = "Add New Debtors"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_CREDITORS
                lblNewType.Text = "Add New Creditors"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.TRADING
                lblNewType.Text = "Add New Trading Group Account"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.BALANCESHEET
                lblNewType.Text = "Add New Balance Sheet Group Account"
            Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER
                lblNewType.Text = "Add New Broker"
            Case Else
                lblNewType.Text = "Add New Account"
        End Select
        PrepareAddNew()
    End Sub

    Private Sub PrepareAddNew()
        Try
            ' The combos are filled before the page is shown, so the group text is in place before
            ' the account name is set below.
            LoadMasters()
            tabCtrl.SelectedTabPageIndex = 1
            ' Keeps the text before the first "[", the name part of the "Name [flat city]" form
            ' built in LoadAccounts. For example, "ABC Traders [12 CITY]" becomes "ABC Traders".
            ' When this changes the text it raises txtAccount_TextChanged, which generates the
            ' code.
            txtAccount.Text = txtSearch.Text.Split("["c)(0).Trim
            txtAccount.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareAddNew]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Sub

    Private Sub LoadMasters()
        Dim DT0 As New DataTable
        Try
            ' Group names fill txtAcGroups as plain text items, with no ids attached.
            DT0 = _Services.GetAccountGroup(_CONN, False).Tables(0)
            With txtAcGroups.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each DROW As DataRow In DT0.Rows
                    .Items.Add(DROW.Item("acgpname"))
                Next
                .EndUpdate()
            End With
            DT0.Clear()
            ' When _ACGRPNAME is blank the group text is left as it is. Otherwise that name is
            ' shown and Tag is reset to 0.
            If _ACGRPNAME.Trim.Length = 0 Then
            Else
                txtAcGroups.Text = _ACGRPNAME
                txtAcGroups.Tag = 0
            End If
            ' Fills the party combo between the group and city lists. See LoadAccounts.
            LoadAccounts()

            DT0 = _Services.GetCityMaster(_CONN).Tables(0)
            With cmbCity.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each DROW As DataRow In DT0.Rows
                    .Items.Add(DROW.Item("CityName"))
                Next
                .EndUpdate()
            End With
            DT0.Clear()

            DT0 = _Services.GetStateMaster(_CONN).Tables(0)
            With cmbState.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each DROW As DataRow In DT0.Rows
                    ' States are stored as ItemData2 built from the name and TrnasID, so
                    ' cmbState_SelectedIndexChanged can read a value back from the chosen item.
                    .Items.Add(New ItemData2(CStr(DROW.Item("StName")), CInt(DROW.Item("TrnasID"))))
                Next
                .EndUpdate()
            End With
            DT0.Clear()
            DT0 = _Services.GetCompanies(_CONN, 0).Tables(0)
            DT0.Clear()
            DT0 = _Services.GetTransporterMaster(_CONN).Tables(0)
            With cmbTranpo.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each DROW As DataRow In DT0.Rows
                    .Items.Add(DROW.Item("TrnsName"))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT0.Dispose()
        End Try
    End Sub

    Private Sub txtAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccount.Enter
        txtAccount.SelectionStart = txtAccount.Text.Length
    End Sub
    Private Sub cmbState_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbState.SelectedIndexChanged
        ' SelectedIndex is below 0 when nothing is selected, so Tag keeps its last value.
        If cmbState.SelectedIndex < 0 Then Return
        Dim _Value As ItemData2 = CType(cmbState.Properties.Items(cmbState.SelectedIndex), ItemData2)
        ' Stores the chosen item's b value in Tag.
        cmbState.Tag = _Value.b
    End Sub
    Private Sub txtAccount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccount.TextChanged
        ' The code is regenerated on every change from the group text, the account name and
        ' lblAcGrp.Tag (set by SetAcGroup), and GetAccode is called with 6. The digits of the
        ' resulting code go to lblAcCode.Tag. Save is allowed only while the name is not blank.
        If txtAccount.Text.Trim.Length > 0 Then
            txtCode.Text = _Validator.GetAccode(_Validator.GenerateACCode(txtAcGroups.Text, txtAccount.Text, _CONN, lblAcGrp.Tag), 6)
            lblAcCode.Tag = GetCodeNumericPart(txtCode.Text)
            btnSave.Enabled = True
        Else
            btnSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps only the characters that IsNumeric accepts one at a time, the digits, and converts
    ''' them with Val. For example, "DB00042" keeps "00042" and returns "42". A code with no digits
    ''' gives Val("") = 0, returned as "0".
    ''' </summary>
    Private Function GetCodeNumericPart(paccode As String) As String
        Dim StrFind01 As String = ""
        Dim aCode As Char = ""
        Try
            paccode = paccode.Trim
            Dim intLen As Integer = paccode.Length
            For X As Integer = 1 To intLen
                aCode = Mid$(paccode, X, 1)
                If IsNumeric(aCode) Then StrFind01 &= aCode
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetCodeNumericPart]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
        Return Val(StrFind01)
    End Function

    ''' <summary>
    ''' Takes the group of the most recently added account, the one with the highest TrnasID, whose
    ''' AC_TR_TYPE fits the list type: SALE for debtors, PURC for creditors, BROK for brokers, and
    ''' any type otherwise. It sets the group name, its id in txtAcGroups.Tag and the group's AcCd
    ''' in lblAcGrp.Tag for code generation.
    ''' </summary>
    Private Sub SetAcGroup()
        Dim stSql As String = ""
        Dim dtTbl As New DataTable
        Try
            Select Case _AccountTypes
                Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_DEBTORS
                    stSql = "select accountmaster.`AcGpName`,accountmaster.`AcTypeGrpID`,acgroupmaster.AcCd " & _
                        "FROM accountmaster " & _
                        "inner join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID) " & _
                        "where accountmaster.`AC_TR_TYPE`='SALE' ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
                Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUNDRIES_CREDITORS
                    stSql = "select accountmaster.`AcGpName`,accountmaster.`AcTypeGrpID`,acgroupmaster.AcCd " & _
                        "FROM accountmaster " & _
                        "inner join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID) " & _
                        "where accountmaster.`AC_TR_TYPE`='PURC' ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
                Case GARRETRA.Common.Enumerations.ACCOUNTTYPES.BROKER
                    stSql = "select accountmaster.`AcGpName`,accountmaster.`AcTypeGrpID`,acgroupmaster.AcCd " & _
                        "FROM accountmaster " & _
                        "inner join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID) " & _
                        "where accountmaster.`AC_TR_TYPE`='BROK' ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
                Case Else
                    stSql = "select accountmaster.`AcGpName`,accountmaster.`AcTypeGrpID`,acgroupmaster.AcCd " & _
                        "FROM accountmaster " & _
                        "inner join acgroupmaster on (accountmaster.`AcTypeGrpID`=acgroupmaster.TrnasID)" & _
                        " ORDER BY accountmaster.`TrnasID` DESC LIMIT 1;"
            End Select
            dtTbl = _Services.ExecuteQuery(stSql, _CONN).Tables(0)
            ' With no matching account the group fields keep their current values.
            If dtTbl.Rows.Count > 0 Then
                txtAcGroups.Text = CStr(dtTbl.Rows(0).Item("AcGpName"))
                txtAcGroups.Tag = dtTbl.Rows(0).Item("AcTypeGrpID")
                lblAcGrp.Tag = dtTbl.Rows(0).Item("AcCd")
                txtAcGroups.TabStop = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetAcGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtTbl.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Lists every account by name in cmbPartyGrp. Each item shows "Name [flat city]" with TrnasID
    ''' as its value. IsPartyMainGroup is checked once per account and chooses image 1 when true, 0
    ''' when false.
    ''' </summary>
    Private Sub LoadAccounts()
        Dim dtTbl As New DataTable
        Dim stSql As String = ""
        Try
            stSql = _
            "SELECT accountmaster.`TrnasID`" & _
            ",CONCAT(`accountmaster`.AcName,' [',`accountmaster`.AcFlatNo,SPACE(1),accountmaster.`CityName`,']') AS ACNAME" & _
            ",TRIM(CONCAT(`accountmaster`.AcFlatNo,' ',`accountmaster`.AcStreetRd,' ',`accountmaster`.AcOthers,' ',accountmaster.`CityName`,' ',UPPER(ifnull(`statemaster`.StName,SPACE(1))))) AS ADDRESS" & _
            " FROM `accountmaster` LEFT OUTER JOIN `statemaster` ON (`accountmaster`.AcState = `statemaster`.TrnasID)" & _
            " ORDER BY accountmaster.`AcName`;"
            dtTbl = _Services.ExecuteQuery(stSql, _CONN).Tables(0)
            With Me.cmbPartyGrp.Properties
                .ImmediatePopup = True
                .BeginUpdate()
                .Items.Clear()
                .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(" ", 0, 0))
                For Each DROW As DataRow In dtTbl.Rows
                    If Me._COMNFUNC.IsPartyMainGroup(DROW.Item("TrnasID"), _CONN) Then
                        .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(DROW.Item("ACNAME"), DROW.Item("TrnasID"), 1))
                    Else
                        .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(DROW.Item("ACNAME"), DROW.Item("TrnasID"), 0))
                    End If
                Next
                .EndUpdate()
            End With
            Me.cmbPartyGrp.SelectedIndex = 0
            Me.cmbPartyGrp.EditValue = 0
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtTbl.Dispose()
        End Try
    End Sub

End Class
