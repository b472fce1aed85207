' Builds a modal dialog for a trial balance screen that runs in one of two modes: moving a set of
' accounts to another account group, or posting one journal voucher per listed balance against a
' single chosen account. The caller constructs it with a company and user, then calls xShow with
' the mode, a data table, the accounting year and an open connection. xShow sets the default
' voucher date, shows only the tab for the mode, lays out the grid and loads the data before
' showing the form. xShow returns _RETURN, which only a successful save sets to True. CloseMe runs
' when setup fails and whenever the form closes, releasing the helper objects.
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors
Public Class xtraOptions
    ''' <summary>
    ''' Selects which tab is shown and which load and save path runs: CHANGE_GROUP maps to tab 0 and
    ''' SAVEJOURNAL to tab 1 in ShowHideTabHead.
    ''' </summary>
    Enum Options
        CHANGE_GROUP
        SAVEJOURNAL
    End Enum
    Private _Options As Options
    Private _CONN As MySqlConnection
    Private _COMNFNC As comfunc
    Private _Services As Fetch
    ''' <summary>
    ''' Rows come from the caller. In CHANGE_GROUP mode each row's "id" is an account to move, and
    ''' only row 0 decides the current group shown. In SAVEJOURNAL mode the ACCOUNT, BALANCE and ID
    ''' columns fill the grid.
    ''' </summary>
    Private _MasterDTble As DataTable
    ''' <summary>
    ''' Stays False unless a save succeeds, so Cancel, Escape or closing the window all make xShow
    ''' return False.
    ''' </summary>
    Private _RETURN As Boolean = False
    Private _DATASAVE As DataSaver
    Private _ACYEAR As String
    Private _VALIDATOR As verify
    Private _COMPANYID As Integer

    ''' <summary>
    ''' Column indexes for FLX_JOURNAL, assigned in SetGrd. Until then every field is 0, so SetGrd
    ''' must run before LoadData or SaveJournal reads the grid.
    ''' </summary>
    Private _GrpCol As GrpCol
    Private Structure GrpCol
        Public SrNo As Integer
        Public Account As Integer
        Public Balance As Integer
        Public acid As Integer
    End Structure
    Private _MENUTYPE As Integer
    Private _USERID As Integer
    Public Sub New(ByVal COMPANYID As Integer, ByVal USERID As Integer)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _COMPANYID = COMPANYID
        _USERID = USERID
        _COMNFNC = New comfunc()
        _Services = New Fetch("defaultsas")
        _DATASAVE = New DataSaver()
        _MasterDTble = New DataTable()
        _VALIDATOR = New verify
    End Sub
    ''' <summary>
    ''' ShowDialog is modal, so the result is read only after the form closes. If ShowHideTabHead or
    ''' SetGrd fails, the form is disposed without being shown and False is returned. The date
    ''' lookup sits outside any Try, so an exception there reaches the caller.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal TrialOption As Options, ByVal MasterDTble As DataTable, ByVal ACYEAR As String, ByVal mysqlConn As MySqlConnection) As Boolean
        With Me
            .Text = "Trial Balance Options"
            _Options = TrialOption
            _CONN = mysqlConn
            _MasterDTble = MasterDTble
            _MENUTYPE = 501
            _ACYEAR = ACYEAR
            ' The default date is the company period end, written as day/month/year text.
            ' SaveJournal later parses this text back with Date.Parse.
            TXT_JV_DATE.Value = _VALIDATOR.GetCompanyPediodEnd(_COMPANYID, _CONN, _MENUTYPE, "").ToString("dd/MM/yyyy")
            If .ShowHideTabHead Then
                If .SetGrd Then
                    .LoadData()
                    .ShowDialog(parant)
                Else
                    .CloseMe()
                End If
            Else
                .CloseMe()
            End If
        End With
        Return _RETURN
    End Function
    ''' <summary>
    ''' Hides every tab except the one for the mode, so the user cannot switch modes. It returns
    ''' False only when an exception is caught. A mode value matching neither case leaves tab 0
    ''' active.
    ''' </summary>
    Private Function ShowHideTabHead() As Boolean
        Dim RetValue As Boolean = False
        Dim activetab As Integer = 0
        Try
            With Me.TABCTRL
                .ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
                Select Case _Options
                    Case Options.CHANGE_GROUP
                        activetab = 0
                    Case Options.SAVEJOURNAL
                        activetab = 1
                End Select
                ' Example: SAVEJOURNAL gives activetab 1, so page 0 is hidden and page 1 is
                ' visible.
                For tab As Integer = 0 To .TabPages.Count - 1
                    If tab = activetab Then
                        .TabPages(tab).PageVisible = True
                    Else
                        .TabPages(tab).PageVisible = False
                    End If
                Next
                RetValue = True
            End With
        Catch ex As Exception
            RetValue = False
            XtraMessageBox.Show("[ShowHideTabHead]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function
    Private Function SetGrd() As Boolean
        Dim retvalue As Boolean = False
        Try
            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' If this changes the index, the SelectedIndexChanged handler loads the groups of type
            ' 1.
            CMB_NGRP_TYPE.SelectedIndex = 0
            With _GrpCol
                .SrNo = 0 : .Account = 1 : .Balance = 2 : .acid = 3
            End With
            With FLX_JOURNAL
                .AllowEditing = False
                ' These 100 rows are provisional. In SAVEJOURNAL mode LoadData resizes the grid to
                ' the table's row count plus the fixed header row 0.
                .Rows.Count = 100 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1
                .Cols(_GrpCol.SrNo).Caption = "SRNO" : .Cols(_GrpCol.Account).Caption = "ACCOUNT" : .Cols(_GrpCol.Balance).Caption = "BALANCE"
                .Cols(_GrpCol.acid).Caption = "ACID"

                ' The Account width of 10 is overwritten by SetGrdColWidth, which gives that
                ' column the remaining space.
                .Cols(_GrpCol.SrNo).Width = 40 : .Cols(_GrpCol.Account).Width = 10 : .Cols(_GrpCol.Balance).Width = 110
                .Cols(_GrpCol.acid).Width = 10
                .Cols(_GrpCol.acid).Visible = False

                SetGrdColWidth()
                retvalue = True
            End With
        Catch ex As Exception
            retvalue = False
            XtraMessageBox.Show("[SetGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retvalue
    End Function
    Private Sub SetGrdColWidth()
        Dim W As Integer = 0
        Try
            With FLX_JOURNAL
                For Col As Integer = 0 To .Cols.Count - 1
                    ' Example: SrNo 40 plus Balance 110 are visible and acid is hidden, so W is
                    ' 150. A grid 600 wide then gets an Account column of 600 - 150 - 20 = 430.
                    If .Cols(Col).Visible Then If Col <> _GrpCol.Account Then W += .Cols(Col).Width
                Next
                .Cols(_GrpCol.Account).Width = .Width - W - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub LoadData()
        Dim Bal As Double = 0
        Dim SRNO As Integer = 0
        Try
            With Me
                Select Case _Options
                    Case Options.SAVEJOURNAL
                        With FLX_JOURNAL
                            ' Data occupies rows 1 to n below the header. An empty table leaves
                            ' only the header, so SaveJournal's loop never runs and it returns
                            ' False.
                            .Rows.Count = _MasterDTble.Rows.Count + 1

                            .BeginUpdate()
                            For Each row As DataRow In _MasterDTble.Rows
                                SRNO += 1
                                ' The serial number is shown with three digits, so 7 becomes
                                ' "007".
                                .Item(SRNO, _GrpCol.SrNo) = SRNO.ToString("000")
                                .Item(SRNO, _GrpCol.Account) = row.Item("ACCOUNT")
                                ' Val yields 0 for non-numeric text. The balance is stored as text
                                ' with three decimals, so -1234.5 becomes "-1234.500". SaveJournal
                                ' reads its sign back to choose debit or credit.
                                Bal = Val(row.Item("BALANCE"))
                                .Item(SRNO, _GrpCol.Balance) = Bal.ToString("0.000")
                                ' The hidden column carries the row's account ID, which
                                ' SaveJournal uses as the contra account.
                                .Item(SRNO, _GrpCol.acid) = Val(row.Item("ID"))

                            Next
                            .EndUpdate()
                        End With
                        .TXT_JRNL_AC.SelectAll()
                        .TXT_JRNL_AC.Focus()
                    Case Options.CHANGE_GROUP
                        ' Only the first row sets the displayed current group. An empty table
                        ' throws here; the exception is caught and reported, and the dialog still
                        ' opens.
                        .GetExistedGroupData(_MasterDTble.Rows(0).Item("id"))
                        .CMB_NGRP_TYPE.Select() : .CMB_NGRP_TYPE.Focus()


                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Makes sure grid redrawing resumes even if the fill loop throws after BeginUpdate.
            FLX_JOURNAL.EndUpdate()
        End Try

    End Sub
    ''' <summary>
    ''' Uses a left join, so an account without a group yields the name 'GROUP NOT FOUND' and type
    ''' -1, which shows as "NONE". The "no row" branch is reached only when the account ID itself is
    ''' absent.
    ''' </summary>
    Private Sub GetExistedGroupData(ByVal acid As Integer)
        Dim quy As String = ""
        Dim dt As New DataTable
        Try
            With Me
                quy = "select ifnull(acgroupmaster.acgpname,'GROUP NOT FOUND') as grp,ifnull(acgroupmaster.acgptype,-1) as grptype,accountmaster.ac_tr_type from" _
                        & " accountmaster left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) where (accountmaster.trnasid = " & acid & ");"
                dt = _COMNFNC.GetData(quy, _CONN, False)
                If dt.Rows.Count > 0 Then
                    ' Types 1 to 3 correspond to combo indexes 0 to 2, the same SelectedIndex + 1
                    ' mapping used when loading groups and saving. The type is selected before the
                    ' group name, so CMB_NGRP can hold that type's groups when the name is
                    ' matched.
                    Select Case Val(dt.Rows(0).Item("grptype"))
                        Case 1
                            .TXT_O_GRPTYPE.Text = "TRADING ACCOUNT"
                            _COMNFNC.SetComboSelectedIndex(.CMB_NGRP_TYPE, .TXT_O_GRPTYPE.Text, False)
                        Case 2
                            .TXT_O_GRPTYPE.Text = "PROFIT & LOSS ACCOUNT"
                            _COMNFNC.SetComboSelectedIndex(.CMB_NGRP_TYPE, .TXT_O_GRPTYPE.Text, False)
                        Case 3
                            .TXT_O_GRPTYPE.Text = "BALANCE SHEET"
                            _COMNFNC.SetComboSelectedIndex(.CMB_NGRP_TYPE, .TXT_O_GRPTYPE.Text, False)
                        Case Else
                            .TXT_O_GRPTYPE.Text = "NONE"

                    End Select
                    .TXT_O_GRP.Text = dt.Rows(0).Item("grp")
                    _COMNFNC.SetComboSelectedIndex(.CMB_NGRP, .TXT_O_GRP.Text, False)
                Else
                    .TXT_O_GRPTYPE.Text = "NONE"
                    .TXT_O_GRP.Text = "GROUP Not FOUND"
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetExistedGroupData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the CMB_NGRP items with the group names of one type, sorted by name. The text is
    ''' cleared first so a name from another type is not kept.
    ''' </summary>
    Private Sub LoadAccountGroup(ByVal GroupType As Integer)
        Dim quy As String = ""
        Dim dt As New DataTable
        Try
            With Me
                quy = "select AcGpName from acgroupmaster where (AcGpType=" & GroupType & ") order by AcGpName;"
                dt = _COMNFNC.GetData(quy, _CONN, False)

                With CMB_NGRP
                    .Text = ""
                    .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    For Each row As DataRow In dt.Rows : .Properties.Items.Add(row.Item("AcGpName")) : Next
                    .Properties.EndUpdate()
                End With
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccountGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Drops the helper references and disposes the form. Any exception here is swallowed, so
    ''' closing never reports an error.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _DATASAVE = Nothing
            _COMNFNC = Nothing : _Services = Nothing : _VALIDATOR = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub xtraOptions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    Private Sub CMB_NGRP_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_NGRP_TYPE.SelectedIndexChanged
        With Me
            ' Combo indexes 0 to 2 become group types 1 to 3.
            .LoadAccountGroup(.CMB_NGRP_TYPE.SelectedIndex + 1)
        End With
    End Sub
    Private Sub BTN_GRP_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_GRP_CANCEL.Click
        _RETURN = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shortcuts follow the visible tab: Escape clicks that tab's Cancel button and Ctrl+S clicks
    ''' its Save button. Each shortcut fires only when no other modifier key is held.
    ''' </summary>
    Private Sub xtraOptions_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        With Me
            Select Case .TABCTRL.SelectedTabPageIndex
                Case 0
                    If e.Control = False And e.Shift = False And e.Alt = False Then If e.KeyCode = Keys.Escape Then .BTN_GRP_CANCEL.PerformClick()
                    If e.Control = True And e.Shift = False And e.Alt = False Then If e.KeyCode = Keys.S Then .BTN_GRP_SAVE.PerformClick()
                Case 1
                    If e.Control = False And e.Shift = False And e.Alt = False Then If e.KeyCode = Keys.Escape Then .BTN_JRNL_CANCEL.PerformClick()
                    If e.Control = True And e.Shift = False And e.Alt = False Then If e.KeyCode = Keys.S Then .BTN_JRNL_SAVE.PerformClick()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' A blank group name is refused and focus returns to the combo. Only a successful update sets
    ''' _RETURN and closes the form.
    ''' </summary>
    Private Sub BTN_GRP_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_GRP_SAVE.Click
        With Me
            If .CMB_NGRP.Text.Trim.Length > 0 Then
                If .UpdateAccountGroup Then
                    XtraMessageBox.Show("Account Group changed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _RETURN = True : .Close()
                End If
            Else
                XtraMessageBox.Show("Group name Not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                .CMB_NGRP.Select() : .CMB_NGRP.Focus()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Trims and uppercases the chosen name, finds the group with that name or creates it, then
    ''' rewrites each account row. The progress bar maximum is the number of accounts.
    ''' </summary>
    Private Function UpdateAccountGroup() As Boolean
        Dim RetValue As Boolean = False
        Dim QUY As String = ""
        Dim GRPID As Integer = 0
        Dim acgptype As String = ""
        Dim acgpname As String = ""
        With Me
            acgpname = .CMB_NGRP.Text.Trim.ToUpper
            Try
                .PBAR_GRP.EditValue = 0 : .PBAR_GRP.Properties.Maximum = _MasterDTble.Rows.Count
                ' The lookup matches on name alone, as SaveAccountGroupMaster does, so a name that
                ' exists under another type is refused rather than given the chosen type.
                GRPID = _Services.EntryExist("acgroupmaster", "AcGpName='" & MySqlHelper.EscapeString(acgpname) & "'", _CONN, False)
                ' This overload reads AcGpType for the found TrnasID, which is compared with the
                ' chosen type index plus 1.
                If GRPID > 0 AndAlso Val(_Services.EntryExist("acgroupmaster", "AcGpType", "TrnasID", GRPID.ToString, _CONN).ToString) <> .CMB_NGRP_TYPE.SelectedIndex + 1 Then
                    XtraMessageBox.Show("Group " & acgpname & " already exists under another type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .CMB_NGRP.Select() : .CMB_NGRP.Focus()
                    Return False
                End If
                ' A missing group is created with the chosen type. If the returned ID is 0 or
                ' less, no account is updated and the function returns False.
                If GRPID <= 0 Then GRPID = _DATASAVE.SaveAccountGroupMaster(acgpname, .CMB_NGRP_TYPE.SelectedIndex + 1, "", "00", _CONN)
                If GRPID > 0 Then
                    ' Type text uses the same index mapping as GetExistedGroupData.
                    Select Case .CMB_NGRP_TYPE.SelectedIndex
                        Case 0
                            acgptype = "TRADING ACCOUNT"
                        Case 1
                            acgptype = "PROFIT & LOSS ACCOUNT"
                        Case Else
                            acgptype = "BALANCE SHEET"

                    End Select
                    For Each row As DataRow In _MasterDTble.Rows
                        ' Each account gets the group ID, the numeric type, and the group name and
                        ' type text. "commit;" is appended to the statement.
                        QUY = "update accountmaster set actypegrpid=" & GRPID & ",AcType=" & .CMB_NGRP_TYPE.SelectedIndex + 1 & ",acgpname='" & MySqlHelper.EscapeString(acgpname) & "',acgptype='" & acgptype & "' where (trnasid=" & row.Item("id") & ");commit;"
                        If _Services.ExecuteQuery(QUY, True, _CONN) Then
                            ' A failed row stops the loop with False, while rows already processed
                            ' stay updated. DoEvents lets the progress bar repaint.
                            RetValue = True : .PBAR_GRP.PerformStep() : Application.DoEvents()
                        Else
                            RetValue = False : Exit For
                        End If

                    Next

                End If
            Catch ex As Exception
                RetValue = False
                XtraMessageBox.Show("[UpdateAccountGroup]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End With
        Return RetValue
    End Function

    Private Sub BTN_JRNL_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_JRNL_CANCEL.Click
        _RETURN = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the journal account through the account lister. The Tag holds the selected ID, which
    ''' the Save button tests.
    ''' </summary>
    Private Sub TXT_JRNL_AC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_JRNL_AC.KeyPress
        Dim Lster As New acLister(_CONN)
        Dim mtb As DevExpress.XtraEditors.TextEdit = sender
        Dim dtTable As New DataTable
        Dim KeyAsc As Integer = 0
        With Lster
            Try

                ' Uppercasing makes lowercase letters fall in the 65 to 90 range too.
                KeyAsc = Asc(e.KeyChar.ToString.ToUpper)
                Select Case KeyAsc
                    ' A period clears both the text and the selected ID.
                    Case 46
                        mtb.Text = "" : mtb.Tag = 0

                    ' The letter is suppressed and seeds the lister's search instead. A returned
                    ' row supplies PARTY as the text and P_ID as the Tag, and Tab then moves focus
                    ' on.
                    Case 65 To 90
                        e.Handled = True
                        dtTable = .xShow(MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, True, 0, "")
                        If Not IsNothing(dtTable) Then
                            mtb.Text = dtTable.Rows(0)("PARTY")
                            mtb.Tag = dtTable.Rows(0)("P_ID")
                        End If
                        .Dispose() : SendKeys.Send("{TAB}")
                    ' Space opens the lister with the text already typed.
                    Case 32
                        e.Handled = True
                        dtTable = .xShow(MdiParent, mtb.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, True, 0, "")
                        If Not IsNothing(dtTable) Then
                            mtb.Text = dtTable.Rows(0)("PARTY")
                            mtb.Tag = dtTable.Rows(0)("P_ID")
                        End If
                        .Dispose() : SendKeys.Send("{TAB}")


                    ' Enter opens the lister only when no account is selected yet. Tab is sent in
                    ' either case.
                    Case 13
                        If Val(mtb.Tag) = 0 Then
                            e.Handled = True
                            dtTable = .xShow(MdiParent, mtb.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, True, 0, "")
                            If Not IsNothing(dtTable) Then
                                mtb.Text = dtTable.Rows(0)("PARTY") : mtb.Tag = dtTable.Rows(0)("P_ID")
                            End If
                            .Dispose()

                        End If
                        SendKeys.Send("{TAB}")
                End Select

            Catch ex As Exception

            Finally
                ' The lister is disposed here on every path, including after an earlier Dispose or
                ' a swallowed exception.
                If Lster IsNot Nothing Then Lster.Dispose()
                Lster = Nothing
                mtb = Nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Nothing happens until an account is selected. The date must then pass validation, and the
    ''' confirmation dialog defaults to No.
    ''' </summary>
    Private Sub BTN_JRNL_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_JRNL_SAVE.Click
        With Me
            If Val(.TXT_JRNL_AC.Tag) <> 0 Then
                If _VALIDATOR.ValidateTrasactionDate(.TXT_JV_DATE.Text, _COMPANYID, _CONN, _MENUTYPE, True, False, True) Then
                    If XtraMessageBox.Show("Are you sure you want to post journal?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        If .SaveJournal() Then
                            XtraMessageBox.Show("Journal Vouchers have been generated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            _RETURN = True : .Close()
                        End If
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Turns each grid row into its own journal voucher numbered "JV", the date as ddMMyy, and the
    ''' row as two digits, so row 7 ends in "07". Each voucher is a master record, one transaction
    ''' and one ledger save.
    ''' </summary>
    Private Function SaveJournal() As Boolean
        Dim retvalue As Boolean = False
        Dim TRID As Integer = 0
        Dim invoiceno As Integer = 0
        Dim isDebit As Boolean = False
        Dim Balance As Double = 0

        Dim acid As Integer = Val(TXT_JRNL_AC.Tag)
        Dim contracid As Integer = 0
        Dim ENTDATE As Date
        Dim invoicenostr As String = ""
        Try
            ENTDATE = Date.Parse(TXT_JV_DATE.Text)
            invoicenostr = "JV" & ENTDATE.ToString("ddMMyy")

            With FLX_JOURNAL

                PBAR_JV.EditValue = 0

                ' The maximum equals the number of data rows, since row 0 is the header.
                PBAR_JV.Properties.Maximum = .Rows.Count - 1
                For Row As Integer = 1 To .Rows.Count - 1
                    TRID = 0 : invoiceno = 0
                    invoicenostr = "JV" & ENTDATE.ToString("ddMMyy") & Row.ToString("00")
                    contracid = Val(.GetDataDisplay(Row, _GrpCol.acid))
                    ' A negative balance marks the row as a debit and the amount is made positive,
                    ' so "-250.000" becomes a debit of 250.
                    isDebit = IIf(Val(.GetDataDisplay(Row, _GrpCol.Balance)) < 0, True, False)

                    Balance = Math.Abs(Val(.GetDataDisplay(Row, _GrpCol.Balance)))
                    ' TRID and invoiceno are passed as 0 and the row index is passed along. A
                    ' positive return is the new voucher's ID, and 0 or less aborts the loop.
                    TRID = _DATASAVE.SaveJournalMaster(TRID, invoiceno, invoicenostr, _MENUTYPE, _COMPANYID, ENTDATE, _USERID, Row, "", _CONN, 0, 0, "")
                    If TRID > 0 Then
                        ' For a debit, the contra account is passed before the chosen account. The
                        ' credit branch swaps that order, with "0" or "1" from isDebit as the type
                        ' argument. SaveGARRETRA gets the same account order in both branches and
                        ' relies on isDebit for direction.
                        If isDebit Then
                            If _DATASAVE.SaveJournaltransactions(TRID, "", contracid, acid, IIf(isDebit, "0", "1"), Balance, 0, 0, 0, 0, 0, "", _CONN, 0, 0, 1, "", 0, True, "") Then
                                If _DATASAVE.SaveGARRETRA(TRID, isDebit, _MENUTYPE, invoiceno, "", "", contracid, acid, 0, 0, 0, Balance, _COMPANYID, ENTDATE, 0, 0, "", "", _USERID, _ACYEAR, invoicenostr, "1", _CONN, True, True, "", 2, "", 0, False) Then retvalue = True Else retvalue = False : Exit For
                            Else
                                retvalue = False : Exit For
                            End If
                        Else
                            If _DATASAVE.SaveJournaltransactions(TRID, "", acid, contracid, IIf(isDebit, "0", "1"), Balance, 0, 0, 0, 0, 0, "", _CONN, 0, 0, 1, "", 0, True, "") Then
                                If _DATASAVE.SaveGARRETRA(TRID, isDebit, _MENUTYPE, invoiceno, "", "", contracid, acid, 0, 0, 0, Balance, _COMPANYID, ENTDATE, 0, 0, "", "", _USERID, _ACYEAR, invoicenostr, "1", _CONN, True, True, "", 2, "", 0, False) Then retvalue = True Else retvalue = False : Exit For
                            Else
                                retvalue = False : Exit For
                            End If
                        End If
                    Else
                        retvalue = False : Exit For
                    End If
                    ' Advances once for every row whose voucher was saved.
                    PBAR_JV.EditValue += 1 : Application.DoEvents()

                Next
            End With
        Catch ex As Exception
            retvalue = False
            XtraMessageBox.Show("[SaveJournal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' A failed save at any step stops the loop and returns False.
        Return retvalue
    End Function

    ''' <summary>
    ''' Enter in the date box moves focus to the account box.
    ''' </summary>
    Private Sub TXT_JV_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_JV_DATE.KeyPress
        With Me
            If Asc(e.KeyChar) = 13 Then
                .TXT_JRNL_AC.SelectAll() : .TXT_JRNL_AC.Focus()
            End If
        End With
    End Sub
End Class
